' Wraps a set of stored procedures for recording and querying the handling of disciplinary
' violations and conduct results. Each method builds a fixed SqlParameter array and passes it,
' with a procedure name, to Connect. Read methods hand back the DataTable from
' Connect.SelectTableSP unchanged, while the insert, update and delete methods return the Integer
' from Connect.ExecuteSP. The class holds no state, so calls can come in any order. Nothing here
' checks for duplicates before writing; the two CheckExist methods are separate calls that only
' report whether their procedure found a row.
Imports TELVILIOConnect
Imports TELVILIO.Objects
Public Class XuLyViPham_DataAccess

    Public Function HienThi_XuLyViPham() As System.Data.DataTable
        'Purpose: Get data from DB and transform to datatable
        Try
            ' Calls the procedure with no parameters; HienThi_XuLyViPhamLop calls this same
            ' procedure name but passes @ID_lops.
            Return Connect.SelectTableSP("STU_XuLyViPham_HienThi")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function HienThi_XuLyViPham_DanhSach(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String) As System.Data.DataTable
        'Purpose: Get data from DB and transform to datatable
        Try
            ' A VB array bound is the last index, so (1) gives two slots, one for each parameter
            ' filled below.
            Dim ParamArr(1) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            ParamArr(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)

            Return Connect.SelectTableSP("STU_XuLyViPham_HienThi_DanhSach", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same filter as the list method above, narrowed to one student by the numeric id that
    ''' getID_sv can supply.
    ''' </summary>
    Public Function HienThi_XuLyViPham_SinhVien(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String, ByVal ID_sv As Integer) As System.Data.DataTable
        'Purpose: Get data from DB and transform to datatable
        Try
            Dim ParamArr(2) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            ParamArr(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            ParamArr(2) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("STU_XuLyViPham_HienThi_SinhVien", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function TongHop_XuLyViPham(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String, ByVal sID_lop As String) As System.Data.DataTable
        'Purpose: Get data from DB and transform to datatable
        Try
            Dim ParamArr(2) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            ParamArr(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            ' The string argument sID_lop is bound under the name @ID_lops, the same name the
            ' class-level display methods use.
            ParamArr(2) = New SqlClient.SqlParameter("@ID_lops", sID_lop)

            Return Connect.SelectTableSP("STU_XuLyViPham_TongHop", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns a student code into its numeric id by reading the first column of the first row
    ''' returned. When no row comes back it returns 0, so callers must treat 0 as not found. There
    ''' is no Try block here, so database errors reach the caller directly.
    ''' </summary>
    Public Function getID_sv(ByVal Ma_sv As String) As Integer
        Dim dtsv As DataTable
        Dim pram(0) As System.Data.SqlClient.SqlParameter
        pram(0) = New System.Data.SqlClient.SqlParameter("@Ma_sv", Ma_sv)
        dtsv = Connect.SelectTableSP("STU_HoSoSinhVien_GetID_SV", pram)
        If dtsv.Rows.Count > 0 Then
            ' Only cell (0)(0) is used, and CInt converts it; any further rows or columns are
            ' ignored.
            Return CInt(dtsv.Rows(0)(0))
        End If
        Return 0
    End Function
    Public Function HienThi_XuLyViPhamLop(ByVal ID_lops As String) As System.Data.DataTable
        'Purpose: Get data from DB and transform to datatable
        Try
            Dim ParamArr(0) As SqlClient.SqlParameter

            ParamArr(0) = New SqlClient.SqlParameter("@ID_lops", ID_lops)

            Return Connect.SelectTableSP("STU_XuLyViPham_HienThi", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function HienThi_ESSSVRenLuyenLop(ByVal ID_lops As String) As System.Data.DataTable
        'Purpose: Get data from DB and transform to datatable
        Try
            Dim ParamArr(0) As SqlClient.SqlParameter

            ParamArr(0) = New SqlClient.SqlParameter("@ID_lops", ID_lops)

            Return Connect.SelectTableSP("STU_SinhVienRenLuyen_HienThi", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function HienThi_TongDiemViPham_SinhVien(ByVal ID_sv As Integer, Optional ByVal Hoc_ky As Integer = 0, Optional ByVal Nam_hoc As String = "") As String
        'Purpose: Get the student's conduct grade from DB
        Try
            Dim ParamArr(2) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            ParamArr(1) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            ParamArr(2) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)

            Dim dt As Data.DataTable
            dt = Connect.SelectTableSP("STU_XuLyViPham_SinhVien", ParamArr)
            If (dt.Rows.Count > 0) Then
                ' Only the Xep_loai_rl column of the first row is read. A DBNull in it becomes an
                ' empty string through ToString, which matches the result for no rows at all.
                Return dt.Rows(0)("Xep_loai_rl").ToString()
            End If
            Return ""
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Looks up one conduct category by its integer id.
    ''' </summary>
    Public Function HienThi_TELVILIODiemLoaiRenLuyen(ByVal ID_Loai_rl As Integer) As System.Data.DataTable
        'Purpose: Get data from DB and transform to datatable
        Try
            Dim ParamArr(0) As SqlClient.SqlParameter

            ParamArr(0) = New SqlClient.SqlParameter("@ID_Loai_rl", ID_Loai_rl)

            Return Connect.SelectTableSP("STU_LoaiRenLuyen_HienThi", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends ten fields from obj at indexes 0 to 9. ID_xu_ly is not sent here, whereas
    ''' CapNhat_XuLyViPham adds it to pick the record to change.
    ''' </summary>
    Public Function ThemMoi_XuLyViPham(ByVal obj As Objects.XuLyViPham) As Integer
        'Purpose: Save information into DB
        Try
            Dim ParamArr(9) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            ParamArr(1) = New SqlClient.SqlParameter("@ID_khung_rl", obj.ID_khung_rl)
            ParamArr(2) = New SqlClient.SqlParameter("@Hinh_thuc_xl", obj.Hinh_thuc_xl)
            ParamArr(3) = New SqlClient.SqlParameter("@Nguoi_phat_hien", obj.Nguoi_phat_hien)
            ParamArr(4) = New SqlClient.SqlParameter("@Ngay_phat_hien", obj.Ngay_phat_hien)
            ParamArr(5) = New SqlClient.SqlParameter("@Dia_diem", obj.Dia_diem)
            ParamArr(6) = New SqlClient.SqlParameter("@Hoc_ky", obj.Hoc_ky)
            ParamArr(7) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
            ParamArr(8) = New SqlClient.SqlParameter("@Diem", obj.Diem)
            ParamArr(9) = New SqlClient.SqlParameter("@Mo_ta", obj.Mo_ta)

            Return Connect.ExecuteSP("STU_XuLyViPham_ThemMoi", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function CapNhat_XuLyViPham(ByVal obj As Objects.XuLyViPham) As Integer
        'Purpose: Save information into DB
        Try
            ' Takes the same ten fields as ThemMoi_XuLyViPham plus @ID_xu_ly at index 10, which
            ' identifies the record being updated.
            Dim ParamArr(10) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            ParamArr(1) = New SqlClient.SqlParameter("@ID_khung_rl", obj.ID_khung_rl)
            ParamArr(2) = New SqlClient.SqlParameter("@Hinh_thuc_xl", obj.Hinh_thuc_xl)
            ParamArr(3) = New SqlClient.SqlParameter("@Nguoi_phat_hien", obj.Nguoi_phat_hien)
            ParamArr(4) = New SqlClient.SqlParameter("@Ngay_phat_hien", obj.Ngay_phat_hien)
            ParamArr(5) = New SqlClient.SqlParameter("@Dia_diem", obj.Dia_diem)
            ParamArr(6) = New SqlClient.SqlParameter("@Hoc_ky", obj.Hoc_ky)
            ParamArr(7) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
            ParamArr(8) = New SqlClient.SqlParameter("@Diem", obj.Diem)
            ParamArr(9) = New SqlClient.SqlParameter("@Mo_ta", obj.Mo_ta)
            ParamArr(10) = New SqlClient.SqlParameter("@ID_xu_ly", obj.ID_xu_ly)

            Return Connect.ExecuteSP("STU_XuLyViPham_CapNhat", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function CapNhat_XuLyViPhamExcel(ByVal obj As Objects.XuLyViPham) As Integer
        'Purpose: Save information into DB
        Try
            Dim ParamArr(4) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@Diem", obj.Diem)
            ParamArr(1) = New SqlClient.SqlParameter("@Hoc_ky", obj.Hoc_ky)
            ParamArr(2) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
            ParamArr(3) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            ParamArr(4) = New SqlClient.SqlParameter("@ID_loai_rl", obj.ID_khung_rl)
            Return Connect.ExecuteSP("STU_XuLyViPhamExcel_CapNhat", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes by the same four keys and parameter names as CapNhat_XuLyViPhamExcel, so a row
    ''' written by that update can be removed with the same object.
    ''' </summary>
    Public Function Xoa_XuLyViPhamExcel(ByVal obj As Objects.XuLyViPham) As Integer
        'Purpose: Delete information from DB
        Try
            Dim ParamArr(3) As SqlClient.SqlParameter

            ParamArr(0) = New SqlClient.SqlParameter("@Hoc_ky", obj.Hoc_ky)
            ParamArr(1) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
            ParamArr(2) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            ParamArr(3) = New SqlClient.SqlParameter("@ID_loai_rl", obj.ID_khung_rl)
            Return Connect.ExecuteSP("STU_XuLyViPhamExcel_Xoa", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes a single integer id, named here ID_diem_rl, rather than an XuLyViPham object like the
    ''' other write methods.
    ''' </summary>
    Public Function Xoa_XuLyViPham(ByVal ID_diem_rl As Integer) As Integer
        'Purpose: CHANGE STATUS ON DB
        Try
            Dim ParamArr(0) As SqlClient.SqlParameter

            ParamArr(0) = New SqlClient.SqlParameter("@ID_diem_rl", ID_diem_rl)
            Return Connect.ExecuteSP("STU_XuLyViPham_Xoa", ParamArr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks for a match on ID_xu_ly together with term, year, student and framework id.
    ''' </summary>
    Public Function CheckExist_XuLyViPham(ByVal obj As Objects.XuLyViPham) As Boolean
        Try
            Dim ParamArr(4) As SqlClient.SqlParameter
            ParamArr(0) = New SqlClient.SqlParameter("@ID_xu_ly", obj.ID_xu_ly)
            ParamArr(1) = New SqlClient.SqlParameter("@Hoc_ky", obj.Hoc_ky)
            ParamArr(2) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
            ParamArr(3) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            ParamArr(4) = New SqlClient.SqlParameter("@ID_khung_rl", obj.ID_khung_rl)

            ' Only the row count is used: True when at least one row comes back, and the table's
            ' contents are discarded.
            If Connect.SelectTableSP("STU_XuLyViPham_KiemTraTonTai", ParamArr).Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function CheckExist_XuLyViPhamExcel(ByVal obj As Objects.XuLyViPham) As Boolean
        Try
            Dim ParamArr(3) As SqlClient.SqlParameter

            ParamArr(0) = New SqlClient.SqlParameter("@Hoc_ky", obj.Hoc_ky)
            ParamArr(1) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
            ParamArr(2) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            ParamArr(3) = New SqlClient.SqlParameter("@ID_khung_rl", obj.ID_khung_rl)

            If Connect.SelectTableSP("STU_XuLyViPhamExcel_KiemTraTonTai", ParamArr).Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
