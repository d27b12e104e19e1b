' Wraps four stored procedures that list, insert, update and delete KhungDiemRenLuyen records.
' Each method builds a SqlParameter array from its argument and hands it, with the procedure name,
' to Connect. The methods share no state and need no call order. Any exception from Connect is
' caught and thrown again, so callers see the same exception type.
Option Strict On
Imports TELVILIO.Objects
Imports TELVILIOConnect
Imports System.Data.SqlClient



Public Class KhungDiemRenLuyen_DataAccess

#Region "Method"
    ''' <summary>
    ''' Calls the listing procedure with no parameters and returns the table that Connect gives
    ''' back.
    ''' </summary>
    Public Function HienThi_KhungDiemRenLuyen_DanhSach() As DataTable
        Try
            Return Connect.SelectTableSP("STU_KhungDiemRenLuyen_HienThi_DanhSach")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ThemMoi_KhungDiemRenLuyen(ByVal obj As KhungDiemRenLuyen) As Integer
        Try
            'Khai bao Parammeter
            Dim list(5) As SqlParameter
            list(0) = New SqlParameter("@Noi_dung_rl", obj.Noi_dung_rl)
            list(1) = New SqlParameter("@ID_loai_rl", obj.ID_loai_rl)
            list(2) = New SqlParameter("@Muc_diem1", obj.Muc_diem1)
            list(3) = New SqlParameter("@Muc_diem2", obj.Muc_diem2)
            list(4) = New SqlParameter("@Ghi_chu", obj.Ghi_chu)
            list(5) = New SqlParameter("@Giam_diem", obj.Giam_diem)
            'Thuc hien them moi 
            Return Connect.ExecuteSP("STU_KhungDiemRenLuyen_ThemMoi", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function CapNhat_KhungDiemRenLuyen(ByVal obj As KhungDiemRenLuyen) As Integer
        Try
            'Khai bao paramter
            Dim list(6) As SqlParameter
            list(0) = New SqlParameter("@ID_khung_rl", obj.ID_khung_rl)
            list(1) = New SqlParameter("@Noi_dung_rl", obj.Noi_dung_rl)
            list(2) = New SqlParameter("@ID_loai_rl", obj.ID_loai_rl)
            list(3) = New SqlParameter("@Muc_diem1", obj.Muc_diem1)
            list(4) = New SqlParameter("@Muc_diem2", obj.Muc_diem2)
            list(5) = New SqlParameter("@Ghi_chu", obj.Ghi_chu)
            list(6) = New SqlParameter("@Giam_diem", obj.Giam_diem)
            'Thuc hien cap nhat
            Return Connect.ExecuteSP("STU_KhungDiemRenLuyen_CapNhat", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Xoa_KhungDiemRenLuyen(ByVal ID_khung_rl As Integer) As Integer
        Try
            'Khai bao parammeter
            Dim list(0) As SqlParameter
            list(0) = New SqlParameter("@ID_khung_rl", ID_khung_rl)
            'Thuc hien xoa dữ liệu
            Return Connect.ExecuteSP("STU_KhungDiemRenLuyen_Xoa", list)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
