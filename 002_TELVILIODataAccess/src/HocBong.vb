' Calls stored procedures that read student lists, subject lists, HT marks and RL marks. The reads
' filter by term, year and a class-id string. Two writers send money amounts keyed by PhanLoai and
' ID. The four load methods have no Try block, so exceptions from Connect reach the caller
' directly, while the two writers catch and rethrow. No state is kept; dsID_lop is passed as one
' string and never parsed here.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports TELVILIOConnect

Public Class HocBong

    '***********************************************************************************************************************
    '  PURPOSE : LoadDanhSachSinhVien of studens
    '  Return a DataTable that includes this info
    '***********************************************************************************************************************

    Public Function LoadDanhSachSinhVien(ByVal ID_he As Integer, ByVal ID_khoa As Integer, ByVal Khoa_hoc As Integer, ByVal ID_chuyen_nganh As Integer, ByVal ID_lop As Integer) As DataTable
        ' The five integer filters are sent unchanged. This code gives zero or any other value no
        ' special meaning, so how a value filters is up to the procedure.
        Dim params(4) As SqlParameter
        params(0) = New SqlParameter("@ID_he", ID_he)
        params(1) = New SqlParameter("@ID_khoa", ID_khoa)
        params(2) = New SqlParameter("@Khoa_hoc", Khoa_hoc)
        params(3) = New SqlParameter("@ID_chuyen_nganh", ID_chuyen_nganh)
        params(4) = New SqlParameter("@ID_lop", ID_lop)

        Return Connect.SelectTableSP("STU_Hososinhvien_LoadDanhSach", params)
    End Function

    Public Function LoadDanhSachMonHoc(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String, ByVal dsID_lop As String) As DataTable
        ' Nam_hoc is a String here but an Integer in LoadDiemHT and LoadDiemRL, so SqlParameter
        ' infers different SQL types for the same name.
        Dim params(2) As SqlParameter
        params(0) = New SqlParameter("@Hoc_ky", Hoc_ky)
        params(1) = New SqlParameter("@Nam_hoc", Nam_hoc)
        ' The parameter is named @dsID_lops here, not @dsID_lop as in the two mark loads. It must
        ' match this procedure's declared name.
        params(2) = New SqlParameter("@dsID_lops", dsID_lop)
        Return Connect.SelectTableSP("Mark_MonHoc_LoadDanhSach", params)

    End Function
    '***********************************************************************************************************************
    '  PURPOSE : LoadDiemHT of studens
    '  Return a DataTable
    '***********************************************************************************************************************

    Public Function LoadDiemHT(ByVal Hoc_ky As Integer, ByVal Nam_hoc As Integer, ByVal dsID_lop As String) As DataTable
        ' dsID_lop goes to the procedure as a single string; no splitting or checking happens
        ' here.
        Dim params(2) As SqlParameter
        params(0) = New SqlParameter("@Hoc_ky", Hoc_ky)
        params(1) = New SqlParameter("@Nam_hoc", Nam_hoc)
        params(2) = New SqlParameter("@dsID_lop", dsID_lop)
        Return Connect.SelectTableSP("Mark_Diem_LoadDiem", params)

    End Function
    '***********************************************************************************************************************
    '  PURPOSE : LoadDiemRenLuyen of studens
    '  Return a DataTable
    '***********************************************************************************************************************

    Public Function LoadDiemRL(ByVal Hoc_ky As Integer, ByVal Nam_hoc As Integer, ByVal dsID_lop As String) As DataTable
        ' Takes the same three arguments as LoadDiemHT, so one set of filter values can fetch both
        ' mark tables.
        Dim params(2) As SqlParameter
        params(0) = New SqlParameter("@Hoc_ky", Hoc_ky)
        params(1) = New SqlParameter("@Nam_hoc", Nam_hoc)
        params(2) = New SqlParameter("@dsID_lop", dsID_lop)
        Return Connect.SelectTableSP("STU_DiemRenLuyen_LoadDanhSach", params)
    End Function
    '***********************************************************************************************************************
    '  PURPOSE : Them - Caap nhat Thuong Theo DienLoaiThuong
    Public Function ThemMoi_DinhMucTien_TheoXLHT(ByVal PhanLoai As Integer, ByVal ID As Integer, ByVal ID_xl_hb As Integer, ByVal So_tien As Integer) As Integer
        Try
            ' This method does not branch between adding and updating. One procedure receives
            ' PhanLoai and ID along with ID_xl_hb and So_tien, and the Integer result is what
            ' ExecuteSP returns.
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@PhanLoai", PhanLoai)
            params(1) = New SqlParameter("@ID", ID)
            params(2) = New SqlParameter("@ID_xl_hb", ID_xl_hb)
            params(3) = New SqlParameter("@So_tien", So_tien)
            Return Connect.ExecuteSP("STU_HocBong_DinhMuc_V1_ThemMoi_Update", params)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '***********************************************************************************************************************
    '  PURPOSE : Them - Caap nhat Thuong Theo HOC KY

    Public Function ThemMoi_CapNhat_DinhMucTien_TheoKhoa(ByVal PhanLoai As Integer, ByVal ID As Integer, ByVal Nam_hoc As String, ByVal Hoc_ky As Integer, ByVal ID_khoa As Integer, ByVal So_tien As Integer) As Integer
        Try
            ' So_tien is an Integer in both writers, so amounts are whole numbers and must fit
            ' Int32, at most 2,147,483,647, before this call.
            Dim params(5) As SqlParameter
            params(0) = New SqlParameter("@PhanLoai", PhanLoai)
            params(1) = New SqlParameter("@ID", ID)
            params(2) = New SqlParameter("@Nam_hoc", Nam_hoc)
            params(3) = New SqlParameter("@Hoc_ky", Hoc_ky)
            params(4) = New SqlParameter("@ID_khoa", ID_khoa)
            params(5) = New SqlParameter("@So_tien", So_tien)
            ' Nam_hoc is a String and Hoc_ky and ID_khoa are Integers; all six values pass to one
            ' procedure that handles both add and change.
            Return Connect.ExecuteSP("STU_DM_TienThuong_Khoa_Them_Sua", params)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
