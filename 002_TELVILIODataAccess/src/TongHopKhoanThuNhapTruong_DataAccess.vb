' Runs five read-only stored procedures and returns each result as a DataTable. Every method
' builds a SqlParameter array whose names must match the procedure's parameters, passes it with
' the procedure name to Connect.SelectTableSP, and returns that table unchanged. The methods share
' no state, so they can be called in any order.
Imports TELVILIOConnect
Imports System.Data.SqlClient
Imports System.Data.OracleClient.OracleConnection
Imports System.Data.OracleClient
Public Class TongHopKhoanThuNhapTruong_DataAccess
    Public Function TongHop_TungKhoanThu_NhapHoc(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String, ByVal ID_thu_chi As Integer) As DataTable
        Try
            ' In VB the array bound is the highest index, so p(2) gives three slots, one for each
            ' parameter set below.
            Dim p(2) As SqlParameter
            p(0) = New SqlParameter(“@Hoc_ky”, Hoc_ky)
            ' SqlParameter takes its type from the value, so the year goes as text and the
            ' semester as an integer.
            p(1) = New SqlParameter(“@Nam_hoc”, Nam_hoc)
            p(2) = New SqlParameter(“@ID_thu_chi”, ID_thu_chi)
            Return Connect.SelectTableSP(“ACC_TongHop_TungKhoanThu_NhapHoc”, p)
        Catch ex As Exception
            ' Errors are not handled here and reach the caller.
            Throw ex
        End Try
    End Function
    Public Function Load_BienLaiThu_DanhSachSV(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String) As DataTable
        Try
            Dim p(1) As SqlParameter
            p(0) = New SqlParameter(“@Hoc_ky”, Hoc_ky)
            p(1) = New SqlParameter(“@Nam_hoc”, Nam_hoc)
            Return Connect.SelectTableSP(“ACC_Load_BienLaiThuSinhVien_NhapHoc”, p)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_BienLaiThu_DanhSach_KhoanThu(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String) As DataTable
        Try
            Dim p(1) As SqlParameter
            p(0) = New SqlParameter(“@Hoc_ky”, Hoc_ky)
            p(1) = New SqlParameter(“@Nam_hoc”, Nam_hoc)
            Return Connect.SelectTableSP(“ACC_BienLaiThu_TongHop_LietKeCacLoaiThu_Load_TH”, p)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes the same semester and year as the method above but calls a different procedure.
    ''' </summary>
    Public Function Load_BienLaiThu_DanhSach_KhoanThuTheoSV(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String) As DataTable
        Try
            Dim p(1) As SqlParameter
            p(0) = New SqlParameter(“@Hoc_ky”, Hoc_ky)
            p(1) = New SqlParameter(“@Nam_hoc”, Nam_hoc)
            Return Connect.SelectTableSP(“ACC_BienLaiThu_TongHop_LietKeCacLoaiThu_TheoSinhVien_TH”, p)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes only the intake year as an integer, so p(0) is a one-slot array.
    ''' </summary>
    Public Function DanhSachChuaDongLePhi_NhapHoc(ByVal Nam_nhap_hoc As Integer) As DataTable
        Try
            Dim p(0) As SqlParameter
            p(0) = New SqlParameter(“@Nam_nhap_hoc”, Nam_nhap_hoc)
            Return Connect.SelectTableSP(“STU_DanhSachChuaDongLePhi_NhapHoc”, p)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
