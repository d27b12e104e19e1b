' Exposes stored-procedure calls through TELVILIOConnect.Connect: each method builds SqlParameter
' objects from its arguments or from the fields of a TELVILIODeTai instance and passes them with a
' procedure name. Reads go through SelectTableSP and return its DataTable, while inserts, updates
' and deletes go through ExecuteSP and return its Integer unchanged. The methods share no state,
' so they can be called in any order, and every exception is caught and thrown again to the
' caller.
Imports TELVILIO.Objects
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OracleClient
Public Class DeTai_DataAccess
    Public Function Load_DanhSachDeTai(ByVal ID_lops As String) As DataTable
        Try
            ' VB array bounds are upper indexes, so prams(0) holds exactly one parameter.
            Dim prams(0) As SqlParameter
            ' ID_lops is passed on as a String, with no conversion or check here.
            prams(0) = New SqlParameter("@ID_lops", ID_lops)
            Return TELVILIOConnect.Connect.SelectTableSP("SDH_DanhSachDeTai_HienThi", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_NamDot() As DataTable
        Try
            Return TELVILIOConnect.Connect.SelectTableSP("SDH_Nam_Dot_Load")
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_DeTai(ByVal obj As TELVILIODeTai) As Integer
        Try
            ' prams(9) allocates ten slots, matching the ten parameters filled below.
            Dim prams(9) As SqlParameter
            ' The nested objects ID_sv, ID_cb_1 and ID_cb_2 are dereferenced here, so if any of
            ' them is Nothing a NullReferenceException is raised before the procedure runs.
            prams(0) = New SqlParameter("@ID_sv", obj.ID_sv.ID_sv)
            prams(1) = New SqlParameter("@ID_cb", obj.ID_cb_1.ID_cb)
            prams(2) = New SqlParameter("@ID_cb1", obj.ID_cb_2.ID_cb)
            prams(3) = New SqlParameter("@Ma_de_tai", obj.Ma_de_tai)
            prams(4) = New SqlParameter("@Ten_de_tai_vn", obj.Ten_de_tai)
            prams(5) = New SqlParameter("@Nam", obj.Nam)
            prams(6) = New SqlParameter("@Dot_bao_ve", obj.Dot)
            prams(7) = New SqlParameter("@Da_hoan_thanh", obj.Da_hoan_thanh)
            prams(8) = New SqlParameter("@Muc_tieu_de_tai", obj.Muc_tieu)
            prams(9) = New SqlParameter("@Noi_dung", obj.Noi_dung)
            Return TELVILIOConnect.Connect.ExecuteSP("SDH_DeTai_ThemMoi", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Delete_DeTai(ByVal ID_de_tai As Integer) As Integer
        Try
            Dim prams(0) As SqlParameter
            prams(0) = New SqlParameter("@ID_de_tai", ID_de_tai)
            Return TELVILIOConnect.Connect.ExecuteSP("SDH_DeTai_Xoa", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Treats the procedure's first cell as a count: for example, 0 gives False and 2 gives True.
    ''' </summary>
    Public Function CheckExist_IDSV(ByVal ID_sv As Integer) As Boolean
        Try
            Dim tb As DataTable
            Dim pams As New SqlParameter("@ID_sv", ID_sv)
            ' A single SqlParameter is passed here instead of an array.
            tb = TELVILIOConnect.Connect.SelectTableSP("SDH_CheckExits_DeTai", pams)
            ' An empty result makes Rows(0) throw, and a DBNull cell makes CInt throw; both are
            ' caught and thrown again below.
            If CInt(tb.Rows(0).Item(0)) = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The two integers are sent as separate filters, so both must be supplied.
    ''' </summary>
    Public Function Load_DanhSachHoiDong(ByVal Dot_bao_ve As Integer, ByVal Nam_bao_ve As Integer) As DataTable
        Try
            Dim prams(1) As SqlParameter
            prams(0) = New SqlParameter("@Dot_bao_ve", Dot_bao_ve)
            prams(1) = New SqlParameter("@Nam_bao_ve", Nam_bao_ve)
            Return TELVILIOConnect.Connect.SelectTableSP("SDH_DanhSachHoiDong_Load", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSachHoiDongChiTiet(ByVal ID_hd As Integer) As DataTable
        Try
            Dim prams(0) As SqlParameter
            prams(0) = New SqlParameter("@ID_hd", ID_hd)
            Return TELVILIOConnect.Connect.SelectTableSP("SDH_DanhSachHoiDongChiTiet_Load", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_HoiDong(ByVal obj As TELVILIODeTai) As Integer
        Try
            ' Only the six flat fields from obj are used here; none of its nested objects are
            ' read.
            Dim prams(5) As SqlParameter
            prams(0) = New SqlParameter("@So_qd", obj.So_qd)
            prams(1) = New SqlParameter("@Ngay_lap", obj.Ngay_lap)
            prams(2) = New SqlParameter("@Ten_hd", obj.Ten_hd)
            prams(3) = New SqlParameter("@Nam_hd", obj.Nam_hd)
            prams(4) = New SqlParameter("@Dot_bao_ve_hd", obj.Dot_hd)
            prams(5) = New SqlParameter("@ID_tb", obj.ID_tb)
            Return TELVILIOConnect.Connect.ExecuteSP("SDH_DanhSachHoiDong_INS", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes by ID_hd, the same key that Load_DanhSachHoiDongChiTiet uses to list detail rows.
    ''' </summary>
    Public Function Delete_HoiDong(ByVal ID_hd As Integer) As Integer
        Try
            Dim prams(0) As SqlParameter
            prams(0) = New SqlParameter("@ID_hd", ID_hd)
            Return TELVILIOConnect.Connect.ExecuteSP("SDH_DanhSachHoiDong_DEL", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_HoiDongChiTiet(ByVal obj As TELVILIODeTai) As Integer
        Try
            Dim prams(2) As SqlParameter
            prams(0) = New SqlParameter("@ID_hd", obj.ID_hd)
            ' Cb_hd must not be Nothing, because its ID_cb is read here.
            prams(1) = New SqlParameter("@ID_cb", obj.Cb_hd.ID_cb)
            prams(2) = New SqlParameter("@ID_chuc_danh_hd", obj.ID_chuc_danh_hd)
            Return TELVILIOConnect.Connect.ExecuteSP("SDH_DanhSachHoiDongChiTiet_INS", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Update_HoiDongChiTiet(ByVal obj As TELVILIODeTai) As Integer
        Try
            Dim prams(2) As SqlParameter
            prams(0) = New SqlParameter("@ID_hd", obj.ID_hd)
            ' The update sends Cb_hd.Ma_cb as @Ma_cb, whereas Insert_HoiDongChiTiet sends
            ' Cb_hd.ID_cb, so callers must fill Ma_cb before updating.
            prams(1) = New SqlParameter("@Ma_cb", obj.Cb_hd.Ma_cb)
            prams(2) = New SqlParameter("@ID_chuc_danh_hd", obj.ID_chuc_danh_hd)
            Return TELVILIOConnect.Connect.ExecuteSP("SDH_DanhSachHoiDongChiTiet_UPD", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The key is the detail row's own ID_hd_chi_tiet, not the parent ID_hd.
    ''' </summary>
    Public Function Delete_HoiDongChiTiet(ByVal ID_hd_chi_tiet As Integer) As Integer
        Try
            Dim prams(0) As SqlParameter
            prams(0) = New SqlParameter("@ID_hd_chi_tiet", ID_hd_chi_tiet)
            Return TELVILIOConnect.Connect.ExecuteSP("SDH_DanhSachHoiDongChiTiet_DEL", prams)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
