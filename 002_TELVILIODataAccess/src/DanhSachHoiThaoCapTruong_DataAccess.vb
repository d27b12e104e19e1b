' Wraps stored procedures for DanhSachHoiThaoCapTruong header records and their ChiTiet rows,
' which are linked by ID_hoi_thao. Header and detail methods both read from one
' TELVILIODanhSachHoiThaoCapTruong object, which carries the header fields and the per-person
' fields ID_chuc_danh, IsVang_mat and Ma_cb. Each method builds a SqlParameter array and passes
' it, with a procedure name, to ExecuteSP for writes or SelectTableSP for reads. Any exception is
' rethrown.
Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIOConnect.Connect
Imports TELVILIO.Objects
Public Class DanhSachHoiThaoCapTruong_DataAccess
    Public Function DanhSachHoiThaoCapTruong_Insert(obj As TELVILIODanhSachHoiThaoCapTruong) As Integer
        Try
            ' There are five slots (0 to 4), holding the same header fields as the CapKhoa class
            ' minus Noi_dung. No ID_hoi_thao is sent, so that id must be obtained before
            ' ChiTiet_Insert can link people to this header.
            Dim pList(4) As SqlParameter
            pList(0) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            pList(1) = New SqlParameter("@Lan", obj.Lan)
            pList(2) = New SqlParameter("@Thoi_gian", obj.Thoi_gian)
            pList(3) = New SqlParameter("@Ten_hoi_thao", obj.Ten_hoi_thao)
            pList(4) = New SqlParameter("@Danh_gia", obj.Danh_gia)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapTruong_Insert", pList)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapTruong_Update(obj As TELVILIODanhSachHoiThaoCapTruong) As Integer
        Try
            ' ID_hoi_thao goes last, in slot 5, as the key for the row to change; the other five
            ' fields mirror Insert in the same order.
            Dim pList(5) As SqlParameter
            pList(0) = New SqlParameter("@ID_de_tai", obj.ID_de_tai)
            pList(1) = New SqlParameter("@Lan", obj.Lan)
            pList(2) = New SqlParameter("@Thoi_gian", obj.Thoi_gian)
            pList(3) = New SqlParameter("@Ten_hoi_thao", obj.Ten_hoi_thao)
            pList(4) = New SqlParameter("@Danh_gia", obj.Danh_gia)
            pList(5) = New SqlParameter("@ID_hoi_thao", obj.ID_hoi_thao)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapTruong_Update", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This takes only the header id. ChiTiet_Delete takes the same id for the detail rows, and
    ''' this code does not run one from the other.
    ''' </summary>
    Public Function DanhSachHoiThaoCapTruong_Delete(ID_hoi_thao As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapTruong_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapTruong_Load(ID_hoi_thao As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return SelectTableSP("SDH_DanhSachHoiThaoCapTruong_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lan and the ID_lops String are passed through unparsed, and the result comes back as a
    ''' DataTable.
    ''' </summary>
    Public Function DanhSachHoiThaoCapTruong_LoadByID_lops(Lan As Integer, ID_lops As String) As DataTable
        Try
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@Lan", Lan)
            pList(1) = New SqlParameter("@ID_lops", ID_lops)


            Return SelectTableSP("SDH_DanhSachHoiThaoCapTruong_LoadByID_lops", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapTruongChiTiet_Insert(obj As TELVILIODanhSachHoiThaoCapTruong) As Integer
        Try
            Dim pList(3) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", obj.ID_hoi_thao)
            pList(1) = New SqlParameter("@ID_chuc_danh", obj.ID_chuc_danh)
            ' IsVang_mat is passed as the object holds it, with no null mapping like the -1 rule
            ' for Danh_gia in the PhanBien class.
            pList(2) = New SqlParameter("@isVang_mat", obj.IsVang_mat)
            pList(3) = New SqlParameter("@Ma_cb", obj.Ma_cb)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapTruongChiTiet_Insert", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function DanhSachHoiThaoCapTruongChiTiet_Delete(ID_hoi_thao As Integer) As Integer
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return ExecuteSP("SDH_DanhSachHoiThaoCapTruongChiTiet_Delete", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reads the detail rows for one ID_hoi_thao as a DataTable.
    ''' </summary>
    Public Function DanhSachHoiThaoCapTruongChiTiet_Load(ID_hoi_thao As Integer) As DataTable
        Try
            Dim pList(0) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao", ID_hoi_thao)
            Return SelectTableSP("SDH_DanhSachHoiThaoCapTruongChiTiet_Load", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This returns a DataTable via SelectTableSP rather than an Integer. It picks a single detail
    ''' row by ID_hoi_thao_chi_tiet and sends only IsVang_mat.
    ''' </summary>
    Public Function DanhSachHoiThaoCapTruongChiTiet_Update(obj As TELVILIODanhSachHoiThaoCapTruong) As DataTable
        Try
            Dim pList(1) As SqlParameter
            pList(0) = New SqlParameter("@ID_hoi_thao_chi_tiet", obj.ID_hoi_thao_chi_tiet)
            pList(1) = New SqlParameter("@IsVang_mat", obj.IsVang_mat)
            Return SelectTableSP("SDH_DanhSachHoiThaoCapTruongChiTiet_Update", pList)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
