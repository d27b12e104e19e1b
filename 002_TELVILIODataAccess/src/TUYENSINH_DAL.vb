' Wraps applicant-record stored procedures and two existence queries behind one class whose
' methods each build a parameter array from a HoSo object or a key, hand it to
' TELVILIOConnect.Connect, and return its table or count as is. Reads go through SelectTable or
' SelectTableSP and return a DataTable, while writes go through ExecuteSP and return its Integer
' unchanged. No state is kept between calls, so methods can run in any order; the only shared
' input is the global gDBType, read afresh on each call that branches. Failures are not handled
' here but rethrown to the caller.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OracleClient

Imports TELVILIO.Objects
Imports TELVILIOConnect
''' <summary>
''' Data access for applicant records. Methods that branch on gDBType send SqlClient parameters when
''' it is SqlClient and OracleClient parameters for any other value. Methods with no branch always build
''' SqlParameter arrays, whatever gDBType holds.
''' </summary>
Public Class TUYENSINH_DAL


    ''' <summary>
    ''' Answers whether an applicant code is still free in the temporary table for one intake year.
    ''' It returns True when the query finds no row and False when at least one matching row exists.
    ''' For example, a code already stored for that year gives one row and the method returns False.
    ''' The same code stored under another year does not count, because both columns are filtered.
    ''' </summary>
    Public Function checkMaHoSo(ByVal ma_hs As String, ByVal Nam_nhap_hoc As String) As Boolean
        Dim dt As DataTable
        ' Replace doubles every single quote before the value is spliced into the literal. For
        ' example, O'Neil becomes O''Neil and stays one string inside the quotes. Both values are
        ' compared as text, so Nam_nhap_hoc must be passed in the same form as the stored year.
        dt = TELVILIOConnect.Connect.SelectTable("select Ma_ho_so from STU_HoSoSinhVienTemp where Nam_nhap_hoc='" & Replace(Nam_nhap_hoc, "'", "''") & "' AND  Ma_ho_so='" & Replace(ma_hs, "'", "''") & "'")
        ' Only the row count is read; the selected column is never inspected, so a duplicate row
        ' gives the same False as a single row.
        If dt.Rows.Count > 0 Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Same free-code test as checkMaHoSo, but against the permanent record table and with no year
    ''' filter. A code used in any year blocks it. Like checkMaHoSo, True means free.
    ''' </summary>
    Public Function checkMaHoSo1(ByVal ma_hs As String) As Boolean
        Dim dt As DataTable
        ' The quote doubling is applied to the one spliced value, so a code containing an
        ' apostrophe stays inside the literal.
        dt = TELVILIOConnect.Connect.SelectTable("select Ma_ho_so from STU_HoSoSinhVien where Ma_ho_so='" & Replace(ma_hs, "'", "''") & "'")
        If dt.Rows.Count > 0 Then Return False Else Return True
    End Function
    ''' <summary>
    ''' Asks the database for code-generation data for a year and a major. Unlike checkMaHoSo, the
    ''' year goes in as an Integer parameter, not spliced text. The DataTable from the procedure is
    ''' returned untouched; no value is picked out of it here.
    ''' </summary>
    Public Function Generate_MaHS(ByVal Nam_nhap_hoc As Integer, ByVal Ma_nganh As String) As DataTable
        Try
            ' Bound 1 gives two slots, and both are filled below, so no Nothing entry reaches the
            ' procedure.
            Dim arrParSQL(1) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Nam", Nam_nhap_hoc)
            arrParSQL(1) = New SqlParameter("@Ma_nganh", Ma_nganh)
            Return TELVILIOConnect.Connect.SelectTableSP("STU_GETMAX_MAHOSO", arrParSQL)
        Catch ex As Exception
            ' Every method in this class rethrows what it catches, so the caller sees each
            ' connection or procedure failure and no default value is ever returned.
            Throw ex
        End Try
    End Function
    Public Function Load_HoSo_XetDuyet(ByVal nam As Integer) As DataTable
        Try
            Dim arrParSQL(0) As SqlParameter

            arrParSQL(0) = New SqlParameter("@nam", nam)

            Return TELVILIOConnect.Connect.SelectTableSP("STU_DangKyTuyenSinh_LoadHoSoDaDuyet", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts an approved record from a HoSo in one procedure call and returns ExecuteSP's Integer
    ''' as is. The two status flags are fixed to zero whatever the object holds, so a record
    ''' inserted here always starts as not enrolled and not registered.
    ''' </summary>
    Public Function Insert_HoSo_TuyenSinh(ByVal obj As HoSo) As Integer
        Try
            ' Bound 54 gives 55 slots, indexes 0 to 54, and every slot is filled below. Adding a
            ' parameter means raising the bound first; writing index 55 into this array throws
            ' IndexOutOfRangeException before the procedure is called.
            Dim arrParSQL(54) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Ma_ho_so", obj.Ma_ho_so)
            arrParSQL(1) = New SqlParameter("@Ho_ten", obj.Ho_ten)
            arrParSQL(2) = New SqlParameter("@ID_gioi_tinh", obj.ID_gioi_tinh)
            ' A date equal to Nothing, the type's default value, is sent as DBNull.Value so the
            ' column is stored as NULL rather than that default. Ngay_cap is handled the same way
            ' a few lines down.
            If obj.Ngay_sinh = Nothing Then
                arrParSQL(3) = New SqlParameter("@Ngay_sinh", DBNull.Value)
            Else
                arrParSQL(3) = New SqlParameter("@Ngay_sinh", obj.Ngay_sinh)
            End If
            arrParSQL(4) = New SqlParameter("@Nam_sinh", obj.Nam_sinh)
            arrParSQL(5) = New SqlParameter("@ID_tinh_ns", obj.ID_tinh_ns)
            arrParSQL(6) = New SqlParameter("@ID_tinh_tt", obj.ID_tinh_tt)
            arrParSQL(7) = New SqlParameter("@ID_huyen_tt", obj.ID_huyen_tt)
            arrParSQL(8) = New SqlParameter("@Xa_phuong_tt", obj.Xa_phuong_tt)
            arrParSQL(9) = New SqlParameter("@Thon_xom", obj.Thon_xom)
            arrParSQL(10) = New SqlParameter("@So_nha", obj.So_nha)
            arrParSQL(11) = New SqlParameter("@Dia_chi_tt", obj.Dia_chi_tt)
            arrParSQL(12) = New SqlParameter("@CMND", obj.CMND)
            arrParSQL(13) = New SqlParameter("@Noi_cap", obj.Noi_cap)
            If obj.Ngay_cap = Nothing Then
                arrParSQL(14) = New SqlParameter("@Ngay_cap", DBNull.Value)
            Else
                arrParSQL(14) = New SqlParameter("@Ngay_cap", obj.Ngay_cap)
            End If
            arrParSQL(15) = New SqlParameter("@Dienthoai_canhan", obj.Dienthoai_canhan)
            arrParSQL(16) = New SqlParameter("@Email", obj.Email)
            arrParSQL(17) = New SqlParameter("@ID_khu_vuc_TS", obj.ID_khu_vuc_TS)
            arrParSQL(18) = New SqlParameter("@ID_doi_tuong_TS", obj.ID_doi_tuong_TS)
            arrParSQL(19) = New SqlParameter("@Trinh_do_TN", obj.Trinh_do_TN)
            arrParSQL(20) = New SqlParameter("@Ho_ten_cha", obj.Ho_ten_cha)
            arrParSQL(21) = New SqlParameter("@Dia_chi_bao_tin", obj.Dia_chi_bao_tin)
            arrParSQL(22) = New SqlParameter("@Dienthoai_canhan_cha", obj.Dienthoai_canhan_cha)
            arrParSQL(23) = New SqlParameter("@Dien_thoai_NR", obj.Dien_thoai_NR)
            arrParSQL(24) = New SqlParameter("@ID_he", obj.ID_he)
            arrParSQL(25) = New SqlParameter("@Khoa", obj.Khoa)
            arrParSQL(26) = New SqlParameter("@Nganh_tuyen_sinh", obj.Nganh_tuyen_sinh)
            arrParSQL(27) = New SqlParameter("@Ten_truong_THPT", obj.Ten_truong_THPT)
            arrParSQL(28) = New SqlParameter("@Diem1", obj.Diem1)
            arrParSQL(29) = New SqlParameter("@Diem2", obj.Diem2)
            arrParSQL(30) = New SqlParameter("@Diem3", obj.Diem3)
            arrParSQL(31) = New SqlParameter("@Tong_diem", obj.Tong_diem)
            arrParSQL(32) = New SqlParameter("@SBD", obj.SBD)
            arrParSQL(33) = New SqlParameter("@Khoi_thi", obj.Khoi_thi)
            arrParSQL(34) = New SqlParameter("@Ngay_dang_ky", obj.Ngay_dang_ky)
            arrParSQL(35) = New SqlParameter("@Ghi_chu", obj.Ghi_chu)
            arrParSQL(36) = New SqlParameter("@Nguon_du_lieu", obj.Nguon_du_lieu)
            arrParSQL(37) = New SqlParameter("@Nam_nhap_hoc", obj.Nam_nhap_hoc)
            arrParSQL(38) = New SqlParameter("@UserName_tiep_nhan", obj.UserName_tiep_nhan)
            arrParSQL(39) = New SqlParameter("@UserID_tiep_nhan", obj.UserID_tiep_nhan)
            ' Da_nhap_truong and, on the next line, Dang_ky_hoc are literal zeros, not
            ' obj.Da_nhap_truong or obj.Dang_ky_hoc.
            arrParSQL(40) = New SqlParameter("@Da_nhap_truong", 0)
            arrParSQL(41) = New SqlParameter("@Dang_ky_hoc", 0)
            ' From here on the parameter names differ from the property names, for example
            ' @So_bang takes SoBang and @ID_khu_vuc_dt takes KhuVucDT, so a rename on either side
            ' must be matched by hand.
            arrParSQL(42) = New SqlParameter("@So_bang", obj.SoBang)
            arrParSQL(43) = New SqlParameter("@ID_khu_vuc_dt", obj.KhuVucDT)
            arrParSQL(44) = New SqlParameter("@ID_loai_bang", obj.LoaiBang)
            arrParSQL(45) = New SqlParameter("@ID_truong_tn", obj.TruongTn)
            arrParSQL(46) = New SqlParameter("@ID_nganh_tn", obj.NganhTN)
            arrParSQL(47) = New SqlParameter("@Tot_nghiep_nn", obj.TotNghiepNN)
            arrParSQL(48) = New SqlParameter("@ID_he_tn", obj.ID_he_Tn)
            arrParSQL(49) = New SqlParameter("@Buoi_hoc", obj.Buoi_hoc)
            arrParSQL(50) = New SqlParameter("@Chuc_vu", obj.Chuc_vu)
            arrParSQL(51) = New SqlParameter("@ID_dan_toc", obj.ID_dan_toc)
            arrParSQL(52) = New SqlParameter("@ID_quoc_tich", obj.ID_quoc_tich)
            arrParSQL(53) = New SqlParameter("@Hinh_thuc_nop_tien", obj.Hinh_thuc_nop_tien)
            arrParSQL(54) = New SqlParameter("@So_tien", obj.So_tien)

            ' The Integer from ExecuteSP is passed straight back; this method adds no check of its
            ' own on it.
            Return TELVILIOConnect.Connect.ExecuteSP("STU_XetDuyetHoSo_Insert", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inserts a temporary record, with two separate paths chosen by gDBType. The SqlClient path
    ''' sends 42 parameters to one procedure, and the Oracle path sends 77 to another, with a
    ''' different set of fields. A field added to one path is not added to the other.
    ''' </summary>
    Public Function Insert_HoSoTemp_TuyenSinh(ByVal obj As HoSo) As Integer
        Try

            ' Any gDBType value other than SqlClient falls into the Oracle path, as the class
            ' summary notes.
            If gDBType = Enum_DBType.SqlClient Then
                Dim arrParSQL(41) As SqlParameter
                arrParSQL(0) = New SqlParameter("@Ma_ho_so", obj.Ma_ho_so)
                arrParSQL(1) = New SqlParameter("@UserName_tiep_nhan", obj.UserName_tiep_nhan)
                arrParSQL(2) = New SqlParameter("@Ho_ten", obj.Ho_ten)
                If obj.Ngay_sinh = Nothing Then
                    arrParSQL(3) = New SqlParameter("@Ngay_sinh", DBNull.Value)
                Else
                    arrParSQL(3) = New SqlParameter("@Ngay_sinh", obj.Ngay_sinh)
                End If

                arrParSQL(4) = New SqlParameter("@Nguon_du_lieu", obj.Nguon_du_lieu)
                ' The object's Nam_nhap_hoc is sent under the name @Nam_tuyen_sinh; this path has
                ' no @Nam_nhap_hoc parameter.
                arrParSQL(5) = New SqlParameter("@Nam_tuyen_sinh", obj.Nam_nhap_hoc)

                arrParSQL(6) = New SqlParameter("@ID_gioi_tinh", obj.ID_gioi_tinh)
                arrParSQL(7) = New SqlParameter("@ID_tinh_ns", obj.ID_tinh_ns)
                arrParSQL(8) = New SqlParameter("@Dia_chi_tt", obj.Dia_chi_tt)
                arrParSQL(9) = New SqlParameter("@Xa_phuong_tt", obj.Xa_phuong_tt)
                arrParSQL(10) = New SqlParameter("@ID_huyen_tt", obj.ID_huyen_tt)
                arrParSQL(11) = New SqlParameter("@ID_tinh_tt", obj.ID_tinh_tt)
                arrParSQL(12) = New SqlParameter("@Dien_thoai_NR", obj.Dien_thoai_NR)

                arrParSQL(13) = New SqlParameter("@Dienthoai_canhan", obj.Dienthoai_canhan)
                arrParSQL(14) = New SqlParameter("@Diem1", obj.Diem1)
                arrParSQL(15) = New SqlParameter("@Diem2", obj.Diem2)
                arrParSQL(16) = New SqlParameter("@Diem3", obj.Diem3)
                arrParSQL(17) = New SqlParameter("@Tong_diem", obj.Tong_diem)
                arrParSQL(18) = New SqlParameter("@SBD", obj.SBD)
                arrParSQL(19) = New SqlParameter("@Khoi_thi", obj.Khoi_thi)
                arrParSQL(20) = New SqlParameter("@Nganh_tuyen_sinh", obj.Nganh_tuyen_sinh)
                arrParSQL(21) = New SqlParameter("@ID_Chuyen_nganh", obj.ID_Chuyen_nganh)
                arrParSQL(22) = New SqlParameter("@UserID", obj.UserID)

                arrParSQL(23) = New SqlParameter("@UserID_tiep_nhan", obj.UserID_tiep_nhan)

                arrParSQL(24) = New SqlParameter("@CMND", obj.CMND)
                arrParSQL(25) = New SqlParameter("@Noi_cap", obj.Noi_cap)
                ' Written as Nothing = obj.Ngay_cap, with the operands reversed, but the test is
                ' the same as the Ngay_sinh one above: a default date is sent as DBNull.Value.
                If Nothing = obj.Ngay_cap Then
                    arrParSQL(26) = New SqlParameter("@Ngay_cap", DBNull.Value)
                Else
                    arrParSQL(26) = New SqlParameter("@Ngay_cap", obj.Ngay_cap)
                End If
                arrParSQL(27) = New SqlParameter("@Email", obj.Email)
                arrParSQL(28) = New SqlParameter("@Mon1", obj.Mon1)
                arrParSQL(29) = New SqlParameter("@Mon2", obj.Mon2)
                arrParSQL(30) = New SqlParameter("@Mon3", obj.Mon3)

                arrParSQL(31) = New SqlParameter("@Ten_truong_THPT", obj.Ten_truong_THPT)
                arrParSQL(32) = New SqlParameter("@Dia_chi_THPT", obj.Dia_chi_THPT)
                arrParSQL(33) = New SqlParameter("@Ten_truong_THCS", obj.Ten_truong_THCS)
                arrParSQL(34) = New SqlParameter("@Dia_chi_THCS", obj.Dia_chi_THCS)

                arrParSQL(35) = New SqlParameter("@Ho_ten_cha", obj.Ho_ten_cha)
                arrParSQL(36) = New SqlParameter("@Dia_chi_bao_tin", obj.Dia_chi_bao_tin)

                arrParSQL(37) = New SqlParameter("@ID_he", obj.ID_he)

                arrParSQL(38) = New SqlParameter("@Dienthoai_canhan_cha", obj.Dienthoai_canhan_cha)
                arrParSQL(39) = New SqlParameter("@Ngay_dang_ky", obj.Ngay_dang_ky)
                arrParSQL(40) = New SqlParameter("@Ghi_chu", obj.Ghi_chu)

                ' Unlike Insert_HoSo_TuyenSinh, this path passes the object's own Da_nhap_truong
                ' value instead of a fixed zero.
                arrParSQL(41) = New SqlParameter("@Da_nhap_truong", obj.Da_nhap_truong)

                Return TELVILIOConnect.Connect.ExecuteSP("STU_DangKyTuyenSinh_HoSoTemp_Insert", arrParSQL)
            Else
                ' Bound 76 gives 77 slots, indexes 0 to 76, all filled below. Names carry the
                ' colon prefix used for Oracle bind variables instead of the @ used on the
                ' SqlClient path.
                Dim arrParSQL(76) As OracleParameter
                ' The Oracle path sends fields the SqlClient path leaves out, such as the photo,
                ' student code, parent and spouse details and IDCard, and it has no @Ma_ho_so
                ' equivalent.
                arrParSQL(0) = New OracleParameter(":Anh", obj.Anh)
                arrParSQL(1) = New OracleParameter(":Ma_sv", obj.Ma_sv)
                arrParSQL(2) = New OracleParameter(":Ho_ten", obj.Ho_ten)
                If obj.Ngay_sinh = Nothing Then
                    arrParSQL(3) = New OracleParameter(":Ngay_sinh", DBNull.Value)
                Else
                    arrParSQL(3) = New OracleParameter(":Ngay_sinh", obj.Ngay_sinh)
                End If
                arrParSQL(4) = New OracleParameter(":ID_gioi_tinh", obj.ID_gioi_tinh)
                arrParSQL(5) = New OracleParameter(":ID_dan_toc", obj.ID_dan_toc)
                arrParSQL(6) = New OracleParameter(":ID_quoc_tich", obj.ID_quoc_tich)
                arrParSQL(7) = New OracleParameter(":Ton_giao", obj.Ton_giao)
                arrParSQL(8) = New OracleParameter(":ID_thanh_phan_xuat_than", obj.ID_thanh_phan_xuat_than)
                arrParSQL(9) = New OracleParameter(":Ngay_vao_doan", obj.Ngay_vao_doan)
                arrParSQL(10) = New OracleParameter(":Ngay_vao_dang", obj.Ngay_vao_dang)
                arrParSQL(11) = New OracleParameter(":Que_quan", obj.Que_quan)
                arrParSQL(12) = New OracleParameter(":ID_tinh_ns", obj.ID_tinh_ns)
                arrParSQL(13) = New OracleParameter(":Dia_chi_tt", obj.Dia_chi_tt)
                arrParSQL(14) = New OracleParameter(":Xa_phuong_tt", obj.Xa_phuong_tt)
                arrParSQL(15) = New OracleParameter(":ID_huyen_tt", obj.ID_huyen_tt)
                arrParSQL(16) = New OracleParameter(":ID_tinh_tt", obj.ID_tinh_tt)
                arrParSQL(17) = New OracleParameter(":ID_doi_tuong_TC", obj.ID_doi_tuong_TC)
                arrParSQL(18) = New OracleParameter(":ID_doi_tuong_TS", obj.ID_doi_tuong_TS)
                arrParSQL(19) = New OracleParameter(":Dien_thoai_NR", obj.Dien_thoai_NR)
                arrParSQL(20) = New OracleParameter(":ID_nhom_doi_tuong", obj.ID_nhom_doi_tuong)
                arrParSQL(21) = New OracleParameter(":Dia_chi_bao_tin", obj.Dia_chi_bao_tin)
                arrParSQL(22) = New OracleParameter(":ID_khu_vuc_TS", obj.ID_khu_vuc_TS)
                arrParSQL(23) = New OracleParameter(":Doi_tuong_du_thi", obj.Doi_tuong_du_thi)
                arrParSQL(24) = New OracleParameter(":Diem1", obj.Diem1)
                arrParSQL(25) = New OracleParameter(":Diem2", obj.Diem2)
                arrParSQL(26) = New OracleParameter(":Diem3", obj.Diem3)
                arrParSQL(27) = New OracleParameter(":Diem4", obj.Diem4)
                arrParSQL(28) = New OracleParameter(":Tong_diem", obj.Tong_diem)
                arrParSQL(29) = New OracleParameter(":SBD", obj.SBD)
                arrParSQL(30) = New OracleParameter(":Nganh_tuyen_sinh", obj.Nganh_tuyen_sinh)
                arrParSQL(31) = New OracleParameter(":Khoi_thi", obj.Khoi_thi)
                arrParSQL(32) = New OracleParameter(":Xep_loai_hoc_tap", obj.Xep_loai_hoc_tap)
                arrParSQL(33) = New OracleParameter(":Xep_loai_hanh_kiem", obj.Xep_loai_hanh_kiem)
                arrParSQL(34) = New OracleParameter(":Xep_loai_tot_nghiep", obj.Xep_loai_tot_nghiep)
                arrParSQL(35) = New OracleParameter(":Nam_tot_nghiep", obj.Nam_tot_nghiep)
                arrParSQL(36) = New OracleParameter(":Diem_thuong", obj.Diem_thuong)
                arrParSQL(37) = New OracleParameter(":Ly_do_thuong_diem", obj.Ly_do_thuong_diem)
                arrParSQL(38) = New OracleParameter(":Khen_thuong_ky_luat", obj.Khen_thuong_ky_luat)
                arrParSQL(39) = New OracleParameter(":Qua_trinh_HT_LD", obj.Qua_trinh_HT_LD)
                arrParSQL(40) = New OracleParameter(":Ho_ten_cha", obj.Ho_ten_cha)
                arrParSQL(41) = New OracleParameter(":ID_quoc_tich_cha", obj.ID_quoc_tich_cha)
                arrParSQL(42) = New OracleParameter(":ID_dan_toc_cha", obj.ID_dan_toc_cha)
                arrParSQL(43) = New OracleParameter(":Ton_giao_cha", obj.Ton_giao_cha)
                arrParSQL(44) = New OracleParameter(":Ho_khau_TT_cha", obj.Ho_khau_TT_cha)
                arrParSQL(45) = New OracleParameter(":Hoat_dong_XH_CT_cha", obj.Hoat_dong_XH_CT_cha)
                arrParSQL(46) = New OracleParameter(":Ho_ten_me", obj.Ho_ten_me)
                arrParSQL(47) = New OracleParameter(":ID_quoc_tich_me", obj.ID_quoc_tich_me)
                arrParSQL(48) = New OracleParameter(":ID_dan_toc_me", obj.ID_dan_toc_me)
                arrParSQL(49) = New OracleParameter(":Ton_giao_me", obj.Ton_giao_me)
                arrParSQL(50) = New OracleParameter(":Ho_khau_TT_me", obj.Ho_khau_TT_me)
                arrParSQL(51) = New OracleParameter(":Hoat_dong_XH_CT_me", obj.Hoat_dong_XH_CT_me)
                arrParSQL(52) = New OracleParameter(":Ho_ten_vo_chong", obj.Ho_ten_vo_chong)
                arrParSQL(53) = New OracleParameter(":ID_quoc_tich_vo_chong", obj.ID_quoc_tich_vo_chong)
                arrParSQL(54) = New OracleParameter(":ID_dan_toc_vo_chong", obj.ID_dan_toc_vo_chong)
                arrParSQL(55) = New OracleParameter(":Ton_giao_vo_chong", obj.Ton_giao_vo_chong)
                arrParSQL(56) = New OracleParameter(":Ho_khau_TT_vo_chong", obj.Ho_khau_TT_vo_chong)
                arrParSQL(57) = New OracleParameter(":Hoat_dong_XH_CT_vo_chong", obj.Hoat_dong_XH_CT_vo_chong)
                arrParSQL(58) = New OracleParameter(":Ho_ten_nghe_nghiep_anh_em", obj.Ho_ten_nghe_nghiep_anh_em)
                arrParSQL(59) = New OracleParameter(":Dang_ky_hoc", obj.Dang_ky_hoc)
                arrParSQL(60) = New OracleParameter(":Hoten_Order", obj.Hoten_Order)
                arrParSQL(61) = New OracleParameter(":Chuyen_nganh_dang_ky", obj.Chuyen_nganh_dang_ky)
                arrParSQL(62) = New OracleParameter(":Lop", obj.Lop)
                arrParSQL(63) = New OracleParameter(":Ngoai_ngu", obj.Ngoai_ngu)
                arrParSQL(64) = New OracleParameter(":UserID", obj.UserID)
                arrParSQL(65) = New OracleParameter(":UserName_tiep_nhan", obj.UserName_tiep_nhan)
                arrParSQL(66) = New OracleParameter(":UserID_tiep_nhan", obj.UserID_tiep_nhan)
                ' Only Ngay_sinh, Ngay_nhap_hoc and Ngay_cap get the default-to-DBNull switch on
                ' this path; other values, including Ngay_vao_doan and Ngay_vao_dang, go through
                ' as they are.
                If obj.Ngay_nhap_hoc = Nothing Then
                    arrParSQL(67) = New OracleParameter(":Ngay_nhap_hoc", DBNull.Value)
                Else
                    arrParSQL(67) = New OracleParameter(":Ngay_nhap_hoc", obj.Ngay_nhap_hoc)
                End If
                arrParSQL(68) = New OracleParameter(":CMND", obj.CMND)
                arrParSQL(69) = New OracleParameter(":Dienthoai_canhan", obj.Dienthoai_canhan)
                arrParSQL(70) = New OracleParameter(":Email", obj.Email)
                arrParSQL(71) = New OracleParameter(":NoiO_hiennay", obj.NoiO_hiennay)
                arrParSQL(72) = New OracleParameter(":Namsinh_cha", obj.Namsinh_cha)
                arrParSQL(73) = New OracleParameter(":Namsinh_me", obj.Namsinh_me)
                arrParSQL(74) = New OracleParameter(":Noi_cap", obj.Noi_cap)

                If obj.Ngay_cap = Nothing Then
                    arrParSQL(75) = New OracleParameter(":Ngay_cap", DBNull.Value)
                Else
                    arrParSQL(75) = New OracleParameter(":Ngay_cap", obj.Ngay_cap)
                End If

                arrParSQL(76) = New OracleParameter(":IDCard", obj.IDCard)

                ' The Oracle procedure name differs from the SqlClient one, so each path must be
                ' kept in step with its own procedure.
                Return TELVILIOConnect.Connect.ExecuteSP("STU_HoSoSinhVienTemp_Insert", arrParSQL)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inserts a temporary record at intake with the same 55 fields as Insert_HoSo_TuyenSinh,
    ''' through a different procedure. Both status flags are again fixed to zero.
    ''' </summary>
    Public Function Insert_HoSoTemp_TuyenSinh_TiepNhan(ByVal obj As HoSo) As Integer
        Try
            ' The names match Insert_HoSo_TuyenSinh but some positions differ. @Dang_ky_hoc sits
            ' at index 46 instead of 41, and @ID_quoc_tich and @ID_dan_toc swap places. Copying a
            ' line between the two methods therefore needs the index checked.
            Dim arrParSQL(54) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Ma_ho_so", obj.Ma_ho_so)
            arrParSQL(1) = New SqlParameter("@Ho_ten", obj.Ho_ten)
            arrParSQL(2) = New SqlParameter("@ID_gioi_tinh", obj.ID_gioi_tinh)
            If obj.Ngay_sinh = Nothing Then
                arrParSQL(3) = New SqlParameter("@Ngay_sinh", DBNull.Value)
            Else
                arrParSQL(3) = New SqlParameter("@Ngay_sinh", obj.Ngay_sinh)
            End If
            arrParSQL(4) = New SqlParameter("@Nam_sinh", obj.Nam_sinh)
            arrParSQL(5) = New SqlParameter("@ID_tinh_ns", obj.ID_tinh_ns)
            arrParSQL(6) = New SqlParameter("@ID_tinh_tt", obj.ID_tinh_tt)
            arrParSQL(7) = New SqlParameter("@ID_huyen_tt", obj.ID_huyen_tt)
            arrParSQL(8) = New SqlParameter("@Xa_phuong_tt", obj.Xa_phuong_tt)
            arrParSQL(9) = New SqlParameter("@Thon_xom", obj.Thon_xom)
            arrParSQL(10) = New SqlParameter("@So_nha", obj.So_nha)
            arrParSQL(11) = New SqlParameter("@Dia_chi_tt", obj.Dia_chi_tt)
            arrParSQL(12) = New SqlParameter("@CMND", obj.CMND)
            arrParSQL(13) = New SqlParameter("@Noi_cap", obj.Noi_cap)
            If obj.Ngay_cap = Nothing Then
                arrParSQL(14) = New SqlParameter("@Ngay_cap", DBNull.Value)
            Else
                arrParSQL(14) = New SqlParameter("@Ngay_cap", obj.Ngay_cap)
            End If
            arrParSQL(15) = New SqlParameter("@Dienthoai_canhan", obj.Dienthoai_canhan)
            arrParSQL(16) = New SqlParameter("@Email", obj.Email)
            arrParSQL(17) = New SqlParameter("@ID_khu_vuc_TS", obj.ID_khu_vuc_TS)
            arrParSQL(18) = New SqlParameter("@ID_doi_tuong_TS", obj.ID_doi_tuong_TS)
            arrParSQL(19) = New SqlParameter("@Trinh_do_TN", obj.Trinh_do_TN)
            arrParSQL(20) = New SqlParameter("@Ho_ten_cha", obj.Ho_ten_cha)
            arrParSQL(21) = New SqlParameter("@Dia_chi_bao_tin", obj.Dia_chi_bao_tin)
            arrParSQL(22) = New SqlParameter("@Dienthoai_canhan_cha", obj.Dienthoai_canhan_cha)
            arrParSQL(23) = New SqlParameter("@Dien_thoai_NR", obj.Dien_thoai_NR)
            arrParSQL(24) = New SqlParameter("@ID_he", obj.ID_he)
            arrParSQL(25) = New SqlParameter("@Khoa", obj.Khoa)
            arrParSQL(26) = New SqlParameter("@Nganh_tuyen_sinh", obj.Nganh_tuyen_sinh)
            arrParSQL(27) = New SqlParameter("@Ten_truong_THPT", obj.Ten_truong_THPT)
            arrParSQL(28) = New SqlParameter("@Diem1", obj.Diem1)
            arrParSQL(29) = New SqlParameter("@Diem2", obj.Diem2)
            arrParSQL(30) = New SqlParameter("@Diem3", obj.Diem3)
            arrParSQL(31) = New SqlParameter("@Tong_diem", obj.Tong_diem)
            arrParSQL(32) = New SqlParameter("@SBD", obj.SBD)
            arrParSQL(33) = New SqlParameter("@Khoi_thi", obj.Khoi_thi)
            arrParSQL(34) = New SqlParameter("@Ngay_dang_ky", obj.Ngay_dang_ky)
            arrParSQL(35) = New SqlParameter("@Ghi_chu", obj.Ghi_chu)
            arrParSQL(36) = New SqlParameter("@Nguon_du_lieu", obj.Nguon_du_lieu)
            arrParSQL(37) = New SqlParameter("@Nam_nhap_hoc", obj.Nam_nhap_hoc)
            arrParSQL(38) = New SqlParameter("@UserName_tiep_nhan", obj.UserName_tiep_nhan)
            arrParSQL(39) = New SqlParameter("@UserID_tiep_nhan", obj.UserID_tiep_nhan)
            ' Literal zero, as in Insert_HoSo_TuyenSinh; obj.Da_nhap_truong is not read here.
            arrParSQL(40) = New SqlParameter("@Da_nhap_truong", 0)
            arrParSQL(41) = New SqlParameter("@So_bang", obj.SoBang)
            arrParSQL(42) = New SqlParameter("@ID_khu_vuc_dt", obj.KhuVucDT)
            arrParSQL(43) = New SqlParameter("@ID_loai_bang", obj.LoaiBang)
            arrParSQL(44) = New SqlParameter("@ID_truong_tn", obj.TruongTn)
            arrParSQL(45) = New SqlParameter("@ID_nganh_tn", obj.NganhTN)
            arrParSQL(46) = New SqlParameter("@Dang_ky_hoc", 0)
            arrParSQL(47) = New SqlParameter("@Tot_nghiep_nn", obj.TotNghiepNN)
            arrParSQL(48) = New SqlParameter("@ID_he_tn", obj.ID_he_Tn)
            arrParSQL(49) = New SqlParameter("@Buoi_hoc", obj.Buoi_hoc)
            arrParSQL(50) = New SqlParameter("@Chuc_vu", obj.Chuc_vu)
            arrParSQL(51) = New SqlParameter("@ID_quoc_tich", obj.ID_quoc_tich)
            arrParSQL(52) = New SqlParameter("@ID_dan_toc", obj.ID_dan_toc)
            arrParSQL(53) = New SqlParameter("@Hinh_thuc_nop_tien", obj.Hinh_thuc_nop_tien)
            arrParSQL(54) = New SqlParameter("@So_tien", obj.So_tien)

            ' The row effect and the return value come from this procedure; the method returns
            ' ExecuteSP's Integer without reading it.
            Return TELVILIOConnect.Connect.ExecuteSP("STU_DangKyTuyenSinh_HoSoTemp_Insert_TiepNhan", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Update_HoSo(ByVal obj As HoSo, ByVal ID_sv As Integer) As Integer
        Try
            ' Bound 55 gives 56 slots: the 55 intake fields plus the key at index 42. This shifts
            ' every later field one place from the insert's layout.
            Dim arrParSQL(55) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Ma_ho_so", obj.Ma_ho_so)
            arrParSQL(1) = New SqlParameter("@Ho_ten", obj.Ho_ten)
            arrParSQL(2) = New SqlParameter("@ID_gioi_tinh", obj.ID_gioi_tinh)
            If obj.Ngay_sinh = Nothing Then
                arrParSQL(3) = New SqlParameter("@Ngay_sinh", DBNull.Value)
            Else
                arrParSQL(3) = New SqlParameter("@Ngay_sinh", obj.Ngay_sinh)
            End If
            arrParSQL(4) = New SqlParameter("@Nam_sinh", obj.Nam_sinh)
            arrParSQL(5) = New SqlParameter("@ID_tinh_ns", obj.ID_tinh_ns)
            arrParSQL(6) = New SqlParameter("@ID_tinh_tt", obj.ID_tinh_tt)
            arrParSQL(7) = New SqlParameter("@ID_huyen_tt", obj.ID_huyen_tt)
            arrParSQL(8) = New SqlParameter("@Xa_phuong_tt", obj.Xa_phuong_tt)
            arrParSQL(9) = New SqlParameter("@Thon_xom", obj.Thon_xom)
            arrParSQL(10) = New SqlParameter("@So_nha", obj.So_nha)
            arrParSQL(11) = New SqlParameter("@Dia_chi_tt", obj.Dia_chi_tt)
            arrParSQL(12) = New SqlParameter("@CMND", obj.CMND)
            arrParSQL(13) = New SqlParameter("@Noi_cap", obj.Noi_cap)
            If obj.Ngay_cap = Nothing Then
                arrParSQL(14) = New SqlParameter("@Ngay_cap", DBNull.Value)
            Else
                arrParSQL(14) = New SqlParameter("@Ngay_cap", obj.Ngay_cap)
            End If
            arrParSQL(15) = New SqlParameter("@Dienthoai_canhan", obj.Dienthoai_canhan)
            arrParSQL(16) = New SqlParameter("@Email", obj.Email)
            arrParSQL(17) = New SqlParameter("@ID_khu_vuc_TS", obj.ID_khu_vuc_TS)
            arrParSQL(18) = New SqlParameter("@ID_doi_tuong_TS", obj.ID_doi_tuong_TS)
            arrParSQL(19) = New SqlParameter("@Trinh_do_TN", obj.Trinh_do_TN)
            arrParSQL(20) = New SqlParameter("@Ho_ten_cha", obj.Ho_ten_cha)
            arrParSQL(21) = New SqlParameter("@Dia_chi_bao_tin", obj.Dia_chi_bao_tin)
            arrParSQL(22) = New SqlParameter("@Dienthoai_canhan_cha", obj.Dienthoai_canhan_cha)
            arrParSQL(23) = New SqlParameter("@Dien_thoai_NR", obj.Dien_thoai_NR)
            arrParSQL(24) = New SqlParameter("@ID_he", obj.ID_he)
            arrParSQL(25) = New SqlParameter("@Khoa", obj.Khoa)
            arrParSQL(26) = New SqlParameter("@Nganh_tuyen_sinh", obj.Nganh_tuyen_sinh)
            arrParSQL(27) = New SqlParameter("@Ten_truong_THPT", obj.Ten_truong_THPT)
            arrParSQL(28) = New SqlParameter("@Diem1", obj.Diem1)
            arrParSQL(29) = New SqlParameter("@Diem2", obj.Diem2)
            arrParSQL(30) = New SqlParameter("@Diem3", obj.Diem3)
            arrParSQL(31) = New SqlParameter("@Tong_diem", obj.Tong_diem)
            arrParSQL(32) = New SqlParameter("@SBD", obj.SBD)
            arrParSQL(33) = New SqlParameter("@Khoi_thi", obj.Khoi_thi)
            arrParSQL(34) = New SqlParameter("@Ngay_dang_ky", obj.Ngay_dang_ky)
            arrParSQL(35) = New SqlParameter("@Ghi_chu", obj.Ghi_chu)
            arrParSQL(36) = New SqlParameter("@Nguon_du_lieu", obj.Nguon_du_lieu)
            arrParSQL(37) = New SqlParameter("@Nam_nhap_hoc", obj.Nam_nhap_hoc)
            arrParSQL(38) = New SqlParameter("@UserName_tiep_nhan", obj.UserName_tiep_nhan)
            arrParSQL(39) = New SqlParameter("@UserID_tiep_nhan", obj.UserID_tiep_nhan)
            arrParSQL(40) = New SqlParameter("@Da_nhap_truong", 0)
            arrParSQL(41) = New SqlParameter("@Dang_ky_hoc", 0)
            ' ID_sv comes from the method argument, not from obj, so the caller decides which row
            ' is changed whatever the object holds.
            arrParSQL(42) = New SqlParameter("@ID_sv", ID_sv)
            arrParSQL(43) = New SqlParameter("@So_bang", obj.SoBang)
            arrParSQL(44) = New SqlParameter("@ID_khu_vuc_dt", obj.KhuVucDT)
            arrParSQL(45) = New SqlParameter("@ID_loai_bang", obj.LoaiBang)
            arrParSQL(46) = New SqlParameter("@ID_truong_tn", obj.TruongTn)
            arrParSQL(47) = New SqlParameter("@ID_nganh_tn", obj.NganhTN)
            arrParSQL(48) = New SqlParameter("@Tot_nghiep_nn", obj.TotNghiepNN)
            arrParSQL(49) = New SqlParameter("@ID_he_tn", obj.ID_he_Tn)
            arrParSQL(50) = New SqlParameter("@Buoi_hoc", obj.Buoi_hoc)
            arrParSQL(51) = New SqlParameter("@Chuc_vu", obj.Chuc_vu)
            arrParSQL(52) = New SqlParameter("@ID_quoc_tich", obj.ID_quoc_tich)
            arrParSQL(53) = New SqlParameter("@ID_dan_toc", obj.ID_dan_toc)
            arrParSQL(54) = New SqlParameter("@Hinh_thuc_nop_tien", obj.Hinh_thuc_nop_tien)
            arrParSQL(55) = New SqlParameter("@So_tien", obj.So_tien)
            ' This procedure targets the temporary table, while Delete_HoSo and checkMaHoSo1 work
            ' on the permanent table.
            Return TELVILIOConnect.Connect.ExecuteSP("STU_HoSoSinhVienTemp_TiepNhan_Update", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes one temporary record by ID_sv. Both branches call the same procedure; only the
    ''' parameter type and name prefix change with gDBType.
    ''' </summary>
    Public Function Delete_HoSoTemp(ByVal ID_sv As Integer) As Integer
        Try
            ' An array of one SqlParameter and an array of one OracleParameter are different
            ' types, so each branch declares its own array.
            If gDBType = Enum_DBType.SqlClient Then
                Dim arrParSQL(0) As SqlParameter
                arrParSQL(0) = New SqlParameter("@ID_sv", ID_sv)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_HoSoSinhVienTemp_Delete", arrParSQL)
            Else
                Dim arrParSQL(0) As OracleParameter
                arrParSQL(0) = New OracleParameter(":ID_sv", ID_sv)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_HoSoSinhVienTemp_Delete", arrParSQL)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same shape as Delete_HoSoTemp, but it calls the procedure for the permanent record table.
    ''' </summary>
    Public Function Delete_HoSo(ByVal ID_sv As Integer) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim arrParSQL(0) As SqlParameter
                arrParSQL(0) = New SqlParameter("@ID_sv", ID_sv)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_HoSoSinhVien_Delete", arrParSQL)
            Else
                Dim arrParSQL(0) As OracleParameter
                arrParSQL(0) = New OracleParameter(":ID_sv", ID_sv)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_HoSoSinhVien_Delete", arrParSQL)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads one applicant's details by ID_sv. Unlike the delete methods, the two branches call
    ''' different procedures, so the columns returned can differ by database type.
    ''' </summary>
    Public Function Load_HoSo_SinhVien(ByVal ID_sv As Integer) As DataTable
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim arrParSQL(0) As SqlParameter
                arrParSQL(0) = New SqlParameter("@ID_sv", ID_sv)
                Return TELVILIOConnect.Connect.SelectTableSP("STU_ThongTinSinhVien_Temp_Load", arrParSQL)
            Else
                Dim arrParSQL(0) As OracleParameter
                arrParSQL(0) = New OracleParameter(":ID_sv", ID_sv)
                ' The Oracle path calls the report loader, not the temporary-table loader used on
                ' the SqlClient path.
                Return TELVILIOConnect.Connect.SelectTableSP("STU_ThongTinSinhVien_Report_Load", arrParSQL)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Lists the applicant records for one year through the list procedure.
    ''' </summary>
    Public Function Load_HoSo_TuyenSinh(ByVal Nam As Integer) As DataTable
        Try
            Dim arrParSQL(0) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Nam", Nam)
            Return TELVILIOConnect.Connect.SelectTableSP("STU_DangKyTuyenSinh_HoSo_Load_List", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Loads the score view for one year, with the same parameter shape as Load_HoSo_TuyenSinh but
    ''' a different procedure.
    ''' </summary>
    Public Function Load_HoSo_TuyenSinh_diem(ByVal Nam As Integer) As DataTable
        Try
            Dim arrParSQL(0) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Nam", Nam)
            Return TELVILIOConnect.Connect.SelectTableSP("STU_DangKyTuyenSinh_HoSo_Load_Diem", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends the same procedure and the same parameter as Load_HoSo_TuyenSinh, so for a given year
    ''' both methods issue an identical call.
    ''' </summary>
    Public Function Load_HoSo_TuyenSinh_TrungTuyen(ByVal Nam As Integer) As DataTable
        Try
            Dim arrParSQL(0) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Nam", Nam)
            Return TELVILIOConnect.Connect.SelectTableSP("STU_DangKyTuyenSinh_HoSo_Load_List", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes by applicant code rather than by ID_sv. The code is sent as a parameter, so it is
    ''' not quote-escaped here as it is in the check methods.
    ''' </summary>
    Public Function Delete_MaHoSo(ByVal Ma_ho_so As String) As Integer
        Try
            Dim arrParSQL(0) As SqlParameter
            arrParSQL(0) = New SqlParameter("@Ma_ho_so", Ma_ho_so)
            Return TELVILIOConnect.Connect.ExecuteSP("STU_MaHoSoSinhVien_Delete", arrParSQL)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
