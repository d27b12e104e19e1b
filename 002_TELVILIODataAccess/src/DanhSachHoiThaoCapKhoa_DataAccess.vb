' Wraps stored procedures for DanhSachHoiThaoCapKhoa header records and their ChiTiet rows, which
' are linked by ID_hoi_thao. Both layers read from one TELVILIODanhSachHoiThaoCapKhoa object,
' which carries the header fields and the per-person fields ID_chuc_danh, IsVang_mat and Ma_cb.
' Each method fills a SqlParameter array and hands it, with a procedure name, to ExecuteSP for
' writes or SelectTableSP for reads. Errors are rethrown to the caller.
Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIOConnect.Connect
Imports TELVILIO.Objects
Public Class DanhSachHoiThaoCapKhoa_DataAccess
    Public Function DanhSachHoiThaoCapKhoa_Insert(obj As TELVILIODanhSachHoiThaoCapKhoa) As Integer
        Try
            ' There are six slots (0 to 5). No ID_hoi_thao is sent, so that id is not chosen here
            ' and must be known before ChiTiet_Insert can use obj.ID_hoi_thao.
            Dim pList(5) As SqlParameter
            pList(0) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            pList(1) = New SqlParameter("@Lan", obj.Lan)
            pList(2) = New SqlParameter("@Thoi_gian", obj.Thoi_gian)
            pList(3) = New SqlParameter("@Ten_hoi_thao", obj.Ten_hoi_thao)
            ' Danh_gia is passed unchanged here, without the mapping of -1 to DBNull used in
            ' DanhSachHoiDongPhanBien_DataAccess.
            pList(4) = New SqlParameter("@Danh_gia", obj.Danh_gia)
            pList(5) = New SqlParameter("@Noi_dung", obj.Noi_dung)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapKhoa_Insert", pList)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapKhoa_Update(obj As TELVILIODanhSachHoiThaoCapKhoa) As Integer
        Try
            ' Update adds ID_hoi_thao in slot 5 to pick the row and moves Noi_dung to slot 6, so
            ' it needs seven slots.
            Dim pList(6) As SqlParameter
            pList(0) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            pList(1) = New SqlParameter("@Lan", obj.Lan)
            pList(2) = New SqlParameter("@Thoi_gian", obj.Thoi_gian)
            pList(3) = New SqlParameter("@Ten_hoi_thao", obj.Ten_hoi_thao)
            pList(4) = New SqlParameter("@Danh_gia", obj.Danh_gia)
            pList(5) = New SqlParameter("@ID_hoi_thao", obj.ID_hoi_thao)
            pList(6) = New SqlParameter("@Noi_dung", obj.Noi_dung)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapKhoa_Update", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapKhoa_Delete(ID_hoi_thao As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapKhoa_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapKhoa_Load(ID_hoi_thao As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return SelectTableSP("SDH_DanhSachHoiThaoCapKhoa_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This has the same shape as LoadByID_lops in the other list classes: Lan and the ID_lops
    ''' String go through unparsed.
    ''' </summary>
    Public Function DanhSachHoiThaoCapKhoa_LoadByID_lops(Lan As Integer, ID_lops As String) As DataTable
        Try
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@Lan", Lan)
            pList(1) = New SqlParameter("@ID_lops", ID_lops)


            Return SelectTableSP("SDH_DanhSachHoiThaoCapKhoa_LoadByID_lops", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function DanhSachHoiThaoCapKhoaChiTiet_Insert(obj As TELVILIODanhSachHoiThaoCapKhoa) As Integer
        Try
            Dim pList(3) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", obj.ID_hoi_thao)
            pList(1) = New SqlParameter("@ID_chuc_danh", obj.ID_chuc_danh)
            ' IsVang_mat is stored as the object holds it, and the ID_hoi_thao in slot 0 ties the
            ' row to its header.
            pList(2) = New SqlParameter("@isVang_mat", obj.IsVang_mat)
            pList(3) = New SqlParameter("@Ma_cb", obj.Ma_cb)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapKhoaChiTiet_Insert", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Only ID_hoi_thao is sent, so this targets every ChiTiet row of that header rather than a
    ''' single one. It takes the same id as the header Delete, but neither method calls the other.
    ''' </summary>
    Public Function DanhSachHoiThaoCapKhoaChiTiet_Delete(ID_hoi_thao As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapKhoaChiTiet_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapKhoaChiTiet_Load(ID_hoi_thao As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return SelectTableSP("SDH_DanhSachHoiThaoCapKhoaChiTiet_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This returns a DataTable via SelectTableSP rather than an Integer. It picks one detail row
    ''' by ID_hoi_thao_chi_tiet and sends only IsVang_mat.
    ''' </summary>
    Public Function DanhSachHoiThaoCapKhoaChiTiet_Update(obj As TELVILIODanhSachHoiThaoCapKhoa) As DataTable
        Try
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao_chi_tiet", obj.ID_hoi_thao_chi_tiet)
            pList(1) = New SqlParameter("@IsVang_mat", obj.IsVang_mat)
            Return SelectTableSP("SDH_DanhSachHoiThaoCapKhoaChiTiet_Update", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
