' Wraps the SQL Server stored procedures for student health insurance records. The three list
' methods take a school year and return the DataTable from SelectTableSP. The update, delete and
' import methods build a fixed SqlParameter array and return the Integer from ExecuteSP. Where a
' date may be unset, a value equal to Nothing is sent as DBNull.Value instead of the date. No
' method keeps state, so calls can come in any order, and each one rethrows any exception it
' catches to the caller.
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects
Imports TELVILIOConnect.Connect

Namespace Global.TELVILIO
    ''' <summary>
    ''' Has no fields, so one instance can serve any number of calls.
    ''' </summary>
    Public Class BaoHiem_DataAccess
        Public Function STU_HoSoSinhVien_DanhSachCoBaoHiem(ByVal Nam_hoc As String) As Data.DataTable
            Try
                ' The (0) is the upper bound, so the array has exactly one slot. Visual Basic
                ' requires the initializer count to match the bound, so adding a parameter means
                ' raising this number as well.
                Dim parameter As SqlClient.SqlParameter() = _
                        New SqlClient.SqlParameter(0) {
                        New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc.ToString)}
                Return SelectTableSP("STU_HoSoSinhVien_DanhSachCoBaoHiem", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        Public Function STU_HoSoSinhVien_DanhSachChuaCoBaoHiem(ByVal Nam_hoc As String) As Data.DataTable
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                        New SqlClient.SqlParameter(0) {
                        New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc.ToString)}
                Return SelectTableSP("STU_HoSoSinhVien_DanhSachChuaCoBaoHiem", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Same single-parameter pattern, sent to STU_BaoHiem_DanhSachKhongMuaTaiTruong.
        ''' </summary>
        Public Function STU_BaoHiem_DanhSachKhongMuaTaiTruong(ByVal Nam_hoc As String) As Data.DataTable
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                        New SqlClient.SqlParameter(0) {
                        New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc.ToString)}
                Return SelectTableSP("STU_BaoHiem_DanhSachKhongMuaTaiTruong", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Builds eight parameters (bound 7) from a BaoHiem object, keyed by ID_sv, and runs
        ''' STU_Update_BHYT.
        ''' </summary>
        Public Function Cap_Nhat_BHYT(ByVal obj As BaoHiem) As Integer
            Try
                ' For both dates, a value equal to Nothing becomes DBNull.Value, so the procedure
                ' receives NULL; any other date is passed unchanged. The .ToString calls on Dot,
                ' Nam_hoc, Ly_do and Ma_so_bao_hiem throw if one of those properties holds a
                ' Nothing reference, and that happens before ExecuteSP runs.
                Dim parameter As SqlClient.SqlParameter() = _
                                    New SqlClient.SqlParameter(7) {
                    New SqlClient.SqlParameter("@ID_sv", obj.ID_sv),
                    If(obj.Ngay_cap_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_cap_bao_hiem", DBNull.Value), New SqlClient.SqlParameter("@Ngay_cap_bao_hiem", obj.Ngay_cap_bao_hiem)),
                    If(obj.Ngay_het_han_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_het_han_bao_hiem", DBNull.Value), New SqlClient.SqlParameter("@Ngay_het_han_bao_hiem", obj.Ngay_het_han_bao_hiem)),
                    New SqlClient.SqlParameter("@Dot", obj.Dot.ToString),
                    New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc.ToString),
                    New SqlClient.SqlParameter("@Ly_do", obj.Ly_do.ToString),
                    New SqlClient.SqlParameter("@Ma_so_bao_hiem", obj.Ma_so_bao_hiem.ToString),
                    New SqlClient.SqlParameter("@IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem", obj.IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem)}
                Return ExecuteSP("STU_Update_BHYT", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        Public Function Cap_Nhat_Chua_Co_BHYT(ByVal obj As BaoHiem) As Integer
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                                    New SqlClient.SqlParameter(8) {
                    New SqlClient.SqlParameter("@ID_sv", obj.ID_sv),
                    If(obj.Ngay_cap_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_cap_bao_hiem", DBNull.Value), New SqlClient.SqlParameter("@Ngay_cap_bao_hiem", obj.Ngay_cap_bao_hiem)),
                    If(obj.Ngay_het_han_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_het_han_bao_hiem", DBNull.Value), New SqlClient.SqlParameter("@Ngay_het_han_bao_hiem", obj.Ngay_het_han_bao_hiem)),
                    New SqlClient.SqlParameter("@Dot", obj.Dot.ToString),
                    New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc.ToString),
                    New SqlClient.SqlParameter("@Ly_do", obj.Ly_do.ToString),
                    New SqlClient.SqlParameter("@Ma_so_bao_hiem", obj.Ma_so_bao_hiem.ToString),
                     New SqlClient.SqlParameter("@IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem", obj.IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem),
                     New SqlClient.SqlParameter("@Noi_dang_ky_kham_benh", obj.Noi_dang_ky_kham_benh)}
                Return ExecuteSP("STU_KhongCoBaoHiem_Update", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function


        Public Function Cap_Nhat_BHYT_DacBiet(ByVal obj As BaoHiem) As Integer
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                    New SqlClient.SqlParameter(5) {
                                                     New SqlClient.SqlParameter("@ID_sv", obj.ID_sv),
                                                     New SqlClient.SqlParameter("@Ma_the_BH", obj.Ma_so_bao_hiem),
                                                     If(obj.Ngay_cap_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_cap", DBNull.Value), New SqlClient.SqlParameter("@Ngay_cap", obj.Ngay_cap_bao_hiem)),
                                                     If(obj.Ngay_het_han_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_het_han", DBNull.Value), New SqlClient.SqlParameter("@Ngay_het_han", obj.Ngay_het_han_bao_hiem)),
                                                     New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc),
                                                     New SqlClient.SqlParameter("@IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem", obj.IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem)}
                Return ExecuteSP("Cap_Nhat_BHYT_DacBiet", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Takes the student ID and the year as plain strings, sends both, and returns the result
        ''' of STU_Xoa_BHYT.
        ''' </summary>
        Public Function Xoa_BHYT(ByVal ID_sv As String, nam_hoc As String) As Integer
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                                    New SqlClient.SqlParameter(1) {
                    New SqlClient.SqlParameter("@ID_sv", ID_sv),
                    New SqlClient.SqlParameter("@nam_hoc", nam_hoc)}
                Return ExecuteSP("STU_Xoa_BHYT", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Identifies the student by the separate Ma_sv argument, not by an ID_sv. The year,
        ''' CoMa_BHYT_MuangoaiID, card code and dates come from the BaoHiemDacBiet object, giving
        ''' six parameters (bound 5), with unset dates sent as DBNull.Value.
        ''' </summary>
        Public Function Import_BaoHiemDacBiet(ByVal obj As BaoHiemDacBiet, Ma_sv As String) As Integer
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                    New SqlClient.SqlParameter(5) {New SqlClient.SqlParameter("@Ma_sv", Ma_sv.ToString),
                                                    New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc.ToString),
                                                    New SqlClient.SqlParameter("@CoMa_BHYT_MuangoaiID", obj.CoMa_BHYT_MuangoaiID),
                                                    New SqlClient.SqlParameter("@Ma_the_bh", obj.Ma_the_BH.ToString),
                                                    If(obj.Ngay_cap = Nothing, New SqlClient.SqlParameter("@Ngay_cap", DBNull.Value), New SqlClient.SqlParameter("@Ngay_cap", obj.Ngay_cap)),
                                                    If(obj.Ngay_het_han = Nothing, New SqlClient.SqlParameter("@Ngay_het_han", DBNull.Value), New SqlClient.SqlParameter("@Ngay_het_han", obj.Ngay_het_han))}
                Return ExecuteSP("STU_HoSoSinhVien_BaoHiemDacBiet_Import", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        Public Function Import_CoBaoHiem(ByVal obj As BaoHiem) As Integer
            Try
                Dim parameter As SqlClient.SqlParameter() = _
                                  New SqlClient.SqlParameter(6) {
                    New SqlClient.SqlParameter("@Ma_sv", obj.Ma_sv.ToString),
                    New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc.ToString),
                    New SqlClient.SqlParameter("@Ma_th_bh", obj.Ma_so_bao_hiem.ToString),
                    If(obj.Ngay_cap_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_cap_bao_hiem", DBNull.Value), New SqlClient.SqlParameter("@Ngay_cap_bao_hiem", obj.Ngay_cap_bao_hiem)),
                    If(obj.Ngay_het_han_bao_hiem = Nothing, New SqlClient.SqlParameter("@Ngay_het_han_bao_hiem", DBNull.Value), New SqlClient.SqlParameter("@Ngay_het_han_bao_hiem", obj.Ngay_het_han_bao_hiem)),
                    New SqlClient.SqlParameter("@Dot", obj.Dot.ToString),
                    New SqlClient.SqlParameter("@Ly_do", obj.Ly_do.ToString)}
                Return ExecuteSP("STU_HoSoSinhVien_CoBaoHiem_Import", parameter)
            Catch ex As Exception
                Throw ex
            End Try
        End Function
    End Class
End Namespace
