' Wraps stored procedures for DanhSachHoiDongPhanBien header records and their ChiTiet rows, which
' are tied to a header through ID_hoi_dong. Both sets of methods read fields from the same
' TELVILIODanhSachHoiDongPhanBien object, so one object carries both header and per-person data.
' Each method builds a SqlParameter array and passes it, with a procedure name, to ExecuteSP or
' SelectTableSP. The Catch blocks only rethrow.
Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIOConnect.Connect
Imports TELVILIO.Objects

Public Class DanhSachHoiDongPhanBien_DataAccess
    Public Function DanhSachHoiDongPhanBien_Insert(obj As TELVILIODanhSachHoiDongPhanBien) As Integer
        Try
            ' No ID_hoi_dong is sent here. Before DanhSachHoiDongPhanBienChiTiet_Insert can link
            ' people to this header, the caller has to get that id from elsewhere, such as a Load.
            Dim pList(6) As SqlParameter
            pList(0) = New SqlParameter("@So_qd", obj.So_qd)
            pList(1) = New SqlParameter("@Ngay_qd", obj.Ngay_qd)
            pList(2) = New SqlParameter("@Lan", obj.Lan)
            pList(3) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            
            pList(4) = New SqlParameter("@Ngay_bao_ve", obj.Ngay_bao_ve)
            pList(5) = New SqlParameter("@Dia_diem", obj.Dia_diem)
            pList(6) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)

            Return ExecuteSP("SDH_DanhSachHoiDongPhanBien_Insert", pList)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiDongPhanBien_Update(obj As TELVILIODanhSachHoiDongPhanBien) As Integer
        Try
            ' Update sends the same fields as Insert plus ID_hoi_dong in slot 0, so it needs eight
            ' slots (0 to 7), and every later field sits one index higher than in Insert.
            Dim pList(7) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", obj.ID_hoi_dong)
            pList(1) = New SqlParameter("@So_qd", obj.So_qd)
            pList(2) = New SqlParameter("@Ngay_qd", obj.Ngay_qd)
            pList(3) = New SqlParameter("@Lan", obj.Lan)
            pList(4) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)

            pList(5) = New SqlParameter("@Ngay_bao_ve", obj.Ngay_bao_ve)
            pList(6) = New SqlParameter("@Dia_diem", obj.Dia_diem)
            pList(7) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)

            Return ExecuteSP("SDH_DanhSachHoiDongPhanBien_Update", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiDongPhanBien_Delete(ID_hoi_dong As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_hoi_dong)
            Return ExecuteSP("SDH_DanhSachHoiDongPhanBien_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiDongPhanBien_Load(ID_hoi_dong As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_hoi_dong)
            Return SelectTableSP("SDH_DanhSachHoiDongPhanBien_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' ID_lops is passed through as one String value alongside Lan; this method does no parsing of
    ''' it.
    ''' </summary>
    Public Function DanhSachHoiDongPhanBien_LoadByID_lops(Lan As Integer, ID_lops As String) As DataTable
        Try
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@Lan", Lan)
            pList(1) = New SqlParameter("@ID_lops", ID_lops)


            Return SelectTableSP("SDH_DanhSachHoiDongPhanBien_LoadByID_lops", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiDongPhanBienChiTiet_Insert(obj As TELVILIODanhSachHoiDongPhanBien) As Integer
        Try
            Dim pList(3) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", obj.ID_hoi_dong)
            pList(1) = New SqlParameter("@ID_chuc_danh", obj.ID_chuc_danh)
            ' The value -1 marks a missing rating and becomes DBNull.Value, so the column gets SQL
            ' NULL. For example, Danh_gia -1 sends NULL, while 0 or 7 are sent as they are.
            If obj.Danh_gia = -1 Then
                pList(2) = New SqlParameter("@Danh_gia", DBNull.Value)
            Else
                pList(2) = New SqlParameter("@Danh_gia", obj.Danh_gia)
            End If
            pList(3) = New SqlParameter("@Ma_cb", obj.Ma_cb)
            Return ExecuteSP("SDH_DanhSachHoiDongPhanBienChiTiet_Insert", pList)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Only the header id is sent, so this call addresses all ChiTiet rows of that header at once
    ''' rather than a single row.
    ''' </summary>
    Public Function DanhSachHoiDongPhanBienChiTiet_Delete(ID_hoi_dong As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_hoi_dong)
            Return ExecuteSP("SDH_DanhSachHoiDongPhanBienChiTiet_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiDongPhanBienChiTiet_Load(ID_hoi_dong As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong", ID_hoi_dong)
            Return SelectTableSP("SDH_DanhSachHoiDongPhanBienChiTiet_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Unlike the other writes, this one returns a DataTable because it goes through SelectTableSP;
    ''' callers get rows, not an Integer. It picks one row by ID_hoi_dong_chi_tiet and changes only
    ''' Danh_gia, using the same rule that turns -1 into NULL as ChiTiet_Insert.
    ''' </summary>
    Public Function DanhSachHoiDongPhanBienChiTiet_Update(obj As TELVILIODanhSachHoiDongPhanBien) As DataTable
        Try
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_dong_chi_tiet", obj.ID_hoi_dong_chi_tiet)
            If obj.Danh_gia = -1 Then
                pList(1) = New SqlParameter("@Danh_gia", DBNull.Value)
            Else
                pList(1) = New SqlParameter("@Danh_gia", obj.Danh_gia)
            End If
            Return SelectTableSP("SDH_DanhSachHoiDongPhanBienChiTiet_Update", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
