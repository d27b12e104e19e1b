-- Procedures of the enrolment desk for admitted students (GoiNhapHoc_New_DAL).
-- GoiNhapHoc_New_DataAccess calls the same procedures with the same parameters and uses this file too;
-- STU_HoSoSinhVien_SelectOne is called by GoiNhapHoc_New_DataAccess only.
-- Admitted students are the rows of STU_HoSoSinhVien of an intake year (Nam_nhap_hoc); the desk marks
-- them registered (Dang_ky_hoc) and enrolled (Da_nhap_truong). The papers handed in are the rows of
-- STU_GiayToNop (kept by GiayToNop_DataAccess too), one per student and paper. A year or ID_sv that a
-- caller sends as text is declared int here: SQL Server converts it. An insert that finds its row
-- already there inserts nothing and answers 0.
CREATE PROCEDURE STU_Load_DanhSach_NhapHoc_GNH
    @Nam_nhap_hoc int = NULL
AS
BEGIN
    SELECT ID_sv, Ma_sv, Ma_ho_so, Ho_ten, ID_gioi_tinh, Ngay_sinh, SBD, Tong_diem, Khoi_thi, Nganh_tuyen_sinh,
        Nam_nhap_hoc, ID_he, Dang_ky_hoc, Da_nhap_truong, SV_ngoai_tinh, Ngay_nhap_hoc, UserID_tiep_nhan,
        UserName_tiep_nhan, Lop, ID_lop
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc
    ORDER BY Ho_ten, ID_sv;
END
GO
CREATE PROCEDURE STU_Load_DanhSach_InGiayBaoTrungTuyen
    @Nam_nhap_hoc int = NULL,
    @Id_he int
AS
BEGIN
    SELECT ID_sv, Ma_ho_so, Ho_ten, ID_gioi_tinh, Ngay_sinh, SBD, Tong_diem, Khoi_thi, Nganh_tuyen_sinh,
        Nam_nhap_hoc, ID_he
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc AND ID_he = @Id_he
    ORDER BY Ho_ten, ID_sv;
END
GO
CREATE PROCEDURE Load_DanhSach_TuyChonIn_SDT
    @Nam_nhap_hoc int = NULL
AS
BEGIN
    SELECT ID_sv, Ma_ho_so, Ho_ten, Dienthoai_canhan
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc AND ISNULL(Dienthoai_canhan, '') <> ''
    ORDER BY Ho_ten, ID_sv;
END
GO
CREATE PROCEDURE Load_DanhSach_TuyChonIn_Email
    @Nam_nhap_hoc int = NULL
AS
BEGIN
    SELECT ID_sv, Ma_ho_so, Ho_ten, Email
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc AND ISNULL(Email, '') <> ''
    ORDER BY Ho_ten, ID_sv;
END
GO
CREATE PROCEDURE Load_DanhSach_TuyChonIn_Facebook
    @Nam_nhap_hoc int = NULL
AS
BEGIN
    SELECT ID_sv, Ma_ho_so, Ho_ten, Facebook
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc AND ISNULL(Facebook, '') <> ''
    ORDER BY Ho_ten, ID_sv;
END
GO
CREATE PROCEDURE STU_Load_DanhSach_NhapHoc_NoiTinh
    @Nam_nhap_hoc int = NULL
AS
BEGIN
    SELECT ID_sv, Ma_sv, Ho_ten, ID_gioi_tinh, Ngay_sinh, Nganh_tuyen_sinh, Lop, ID_lop, Ngay_nhap_hoc
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc AND Da_nhap_truong = 1 AND ISNULL(SV_ngoai_tinh, 0) = 0
    ORDER BY Ho_ten, ID_sv;
END
GO
CREATE PROCEDURE STU_Load_DanhSach_NhapHoc_NgoaiTinh
    @Nam_nhap_hoc int = NULL
AS
BEGIN
    SELECT ID_sv, Ma_sv, Ho_ten, ID_gioi_tinh, Ngay_sinh, Nganh_tuyen_sinh, Lop, ID_lop, Ngay_nhap_hoc
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc AND Da_nhap_truong = 1 AND SV_ngoai_tinh = 1
    ORDER BY Ho_ten, ID_sv;
END
GO
CREATE PROCEDURE STU_Load_Load_CacLoai_GiayTo_GNH
AS
BEGIN
    SELECT ID_giay_to, Ma_giay_to, Ten_giay_to, Phai_nop, Sap_xep
    FROM dmGiayTo
    ORDER BY Sap_xep, ID_giay_to;
END
GO
CREATE PROCEDURE STU_Load_GiayToNop_TheoSV_GNH
    @ID_sv int
AS
BEGIN
    SELECT h.ID_sv, h.ID_giay_to, g.Ma_giay_to, g.Ten_giay_to, h.Ghi_chu_nop, h.Ghi_chu_tra, h.Da_tra, h.Ngay_tra,
        h.Ban_chinh, h.Ban_sao
    FROM STU_GiayToNop h
    JOIN dmGiayTo g ON g.ID_giay_to = h.ID_giay_to
    WHERE h.ID_sv = @ID_sv
    ORDER BY g.Sap_xep, g.ID_giay_to;
END
GO
CREATE PROCEDURE STU_Update_DanhSach_NhapHoc_GNH
    @ID_sv int = NULL,
    @ID_lop int
AS
BEGIN
    UPDATE STU_HoSoSinhVien SET ID_lop = @ID_lop WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_DanhSach_Insert_GNH
    @ID_sv int = NULL,
    @ID_lop int,
    @Mat_khau nvarchar(50) = NULL,
    @Active bit,
    @Da_tot_nghiep bit,
    @Ngoai_ngan_sach bit
AS
BEGIN
    INSERT INTO STU_DanhSach (ID_sv, ID_lop, Mat_khau, Active, Da_tot_nghiep, Ngoai_ngan_sach)
    SELECT @ID_sv, @ID_lop, @Mat_khau, @Active, @Da_tot_nghiep, @Ngoai_ngan_sach
    WHERE @ID_sv IS NOT NULL
        AND NOT EXISTS (SELECT 1 FROM STU_DanhSach WHERE ID_sv = @ID_sv AND ID_lop = @ID_lop);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE STU_Update_GoiNhapHoc_GNH
    @ID_sv int = NULL,
    @Dang_ky_hoc bit,
    @Id_gioi_tinh int,
    @SBD nvarchar(20) = NULL,
    @Ho_ten nvarchar(100) = NULL,
    @Ngay_sinh datetime = NULL,
    @Tong_diem float,
    @Khoi_thi nvarchar(20) = NULL,
    @Nganh_tuyen_sinh nvarchar(20) = NULL,
    @UserID_tiep_nhan int,
    @UserName_tiep_nhan nvarchar(100) = NULL,
    @Ngay_nhap_hoc datetime = NULL,
    @Lop nvarchar(100) = NULL,
    @Nam_nhap_hoc int,
    @Da_nhap_truong bit,
    @SV_ngoai_tinh bit,
    @ID_he int
AS
BEGIN
    UPDATE STU_HoSoSinhVien
    SET Dang_ky_hoc = @Dang_ky_hoc, ID_gioi_tinh = @Id_gioi_tinh, SBD = @SBD, Ho_ten = @Ho_ten,
        Ngay_sinh = @Ngay_sinh, Tong_diem = @Tong_diem, Khoi_thi = @Khoi_thi, Nganh_tuyen_sinh = @Nganh_tuyen_sinh,
        UserID_tiep_nhan = @UserID_tiep_nhan, UserName_tiep_nhan = @UserName_tiep_nhan,
        Ngay_nhap_hoc = @Ngay_nhap_hoc, Lop = @Lop, Nam_nhap_hoc = @Nam_nhap_hoc,
        Da_nhap_truong = @Da_nhap_truong, SV_ngoai_tinh = @SV_ngoai_tinh, ID_he = @ID_he
    WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_HoSoNop_CheckExist_GNH
    @ID_sv int,
    @ID_giay_to int
AS
BEGIN
    SELECT ID_sv, ID_giay_to FROM STU_GiayToNop WHERE ID_sv = @ID_sv AND ID_giay_to = @ID_giay_to;
END
GO
CREATE PROCEDURE STU_HoSoNop_Insert_GNH
    @ID_giay_to int,
    @Ghi_chu_nop nvarchar(500) = NULL,
    @Ghi_chu_tra nvarchar(500) = NULL,
    @Da_tra bit,
    @Ngay_tra datetime = NULL,
    @Ban_chinh bit,
    @Ban_sao bit,
    @ID_sv int = NULL
AS
BEGIN
    INSERT INTO STU_GiayToNop (ID_sv, ID_giay_to, Ghi_chu_nop, Ghi_chu_tra, Da_tra, Ngay_tra, Ban_chinh, Ban_sao)
    SELECT @ID_sv, @ID_giay_to, @Ghi_chu_nop, @Ghi_chu_tra, @Da_tra, @Ngay_tra, @Ban_chinh, @Ban_sao
    WHERE @ID_sv IS NOT NULL
        AND NOT EXISTS (SELECT 1 FROM STU_GiayToNop WHERE ID_sv = @ID_sv AND ID_giay_to = @ID_giay_to);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE STU_HoSoNop_Update_GNH
    @ID_sv int = NULL,
    @ID_giay_to int,
    @Ghi_chu_nop nvarchar(500) = NULL,
    @Ghi_chu_tra nvarchar(500) = NULL,
    @Da_tra bit,
    @Ngay_tra datetime = NULL,
    @Ban_chinh bit,
    @Ban_sao bit
AS
BEGIN
    UPDATE STU_GiayToNop
    SET Ghi_chu_nop = @Ghi_chu_nop, Ghi_chu_tra = @Ghi_chu_tra, Da_tra = @Da_tra, Ngay_tra = @Ngay_tra,
        Ban_chinh = @Ban_chinh, Ban_sao = @Ban_sao
    WHERE ID_sv = @ID_sv AND ID_giay_to = @ID_giay_to;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_HoSoNop_Delete_GNH
    @ID_sv int,
    @ID_giay_to int
AS
BEGIN
    DELETE FROM STU_GiayToNop WHERE ID_sv = @ID_sv AND ID_giay_to = @ID_giay_to;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_HoSoNopSV_Delete_GNH
    @ID_sv int
AS
BEGIN
    DELETE FROM STU_GiayToNop WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_DanhSach_Delete_GNH
    @ID_sv int,
    @ID_lop int
AS
BEGIN
    DELETE FROM STU_DanhSach WHERE ID_sv = @ID_sv AND ID_lop = @ID_lop;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_HoSoSinhVien_Delete_GNH
    @ID_sv int
AS
BEGIN
    DELETE FROM STU_GiayToNop WHERE ID_sv = @ID_sv;
    DELETE FROM STU_DanhSach WHERE ID_sv = @ID_sv;
    DELETE FROM KTX_DanhSachSinhVien WHERE ID_sv = @ID_sv;
    DELETE FROM STU_HoSoSinhVien WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_Update_NhapHoc_GNH
    @ID_sv int = NULL,
    @Dang_ky_hoc bit,
    @Da_nhap_truong bit,
    @UserID_tiep_nhan int,
    @UserName_tiep_nhan nvarchar(100) = NULL,
    @Lop nvarchar(100) = NULL
AS
BEGIN
    UPDATE STU_HoSoSinhVien
    SET Dang_ky_hoc = @Dang_ky_hoc, Da_nhap_truong = @Da_nhap_truong, UserID_tiep_nhan = @UserID_tiep_nhan,
        UserName_tiep_nhan = @UserName_tiep_nhan, Lop = @Lop
    WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_Load_SoSV_Lop_GNH
    @Id_lop int
AS
BEGIN
    SELECT COUNT(*) AS So_sv FROM STU_DanhSach WHERE ID_lop = @Id_lop AND Active = 1;
END
GO
CREATE PROCEDURE STU_Load_SoSV_DaNhapLop_GNH
    @Lop nvarchar(100) = NULL,
    @Nam_nhap_hoc int = NULL
AS
BEGIN
    SELECT COUNT(*) AS So_sv
    FROM STU_HoSoSinhVien
    WHERE Lop = @Lop AND Nam_nhap_hoc = @Nam_nhap_hoc AND Da_nhap_truong = 1;
END
GO
CREATE PROCEDURE STU_InPhieu_NhapTruong_GNH
    @ID_sv int = NULL
AS
BEGIN
    SELECT s.ID_sv, s.Ma_sv, s.Ma_ho_so, s.Ho_ten, s.ID_gioi_tinh, s.Ngay_sinh, s.SBD, s.Tong_diem, s.Khoi_thi,
        s.Nganh_tuyen_sinh, s.Nam_nhap_hoc, s.ID_he, s.Lop, s.ID_lop, l.Ten_lop, s.Ngay_nhap_hoc,
        s.UserName_tiep_nhan
    FROM STU_HoSoSinhVien s
    LEFT JOIN STU_Lop l ON l.ID_lop = s.ID_lop
    WHERE s.ID_sv = @ID_sv;
END
GO
CREATE PROCEDURE STU_InPhieu_NhapTruong_HoSo_GNH
    @ID_sv int = NULL
AS
BEGIN
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.Ngay_sinh, s.Lop, s.Ngay_nhap_hoc, s.UserName_tiep_nhan,
        g.ID_giay_to, g.Ma_giay_to, g.Ten_giay_to, h.Ban_chinh, h.Ban_sao, h.Ghi_chu_nop, h.Da_tra, h.Ngay_tra
    FROM STU_HoSoSinhVien s
    JOIN STU_GiayToNop h ON h.ID_sv = s.ID_sv
    JOIN dmGiayTo g ON g.ID_giay_to = h.ID_giay_to
    WHERE s.ID_sv = @ID_sv
    ORDER BY g.Sap_xep, g.ID_giay_to;
END
GO
CREATE PROCEDURE STU_Load_GiayTo_InGiayBaoTrungTuyen
    @Nam_nhap_hoc int = NULL,
    @Id_he int
AS
BEGIN
    SELECT g.ID_giay_to, g.Ma_giay_to, g.Ten_giay_to, g.Sap_xep
    FROM dmGiayTo g
    WHERE EXISTS (SELECT 1 FROM GiayToNamHe n
        WHERE n.ID_giay_to = g.ID_giay_to AND n.Nam_nhap_hoc = @Nam_nhap_hoc AND n.ID_he = @Id_he)
    ORDER BY g.Sap_xep, g.ID_giay_to;
END
GO
CREATE PROCEDURE STU_Load_KhoanNop_InGiayBaoTrungTuyen
    @Nam_nhap_hoc int = NULL,
    @Id_he int
AS
BEGIN
    SELECT ID_khoan_nop, Ten_khoan_nop, Noi_dung
    FROM STU_KhoanNopGiayBao
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc AND ID_he = @Id_he
    ORDER BY ID_khoan_nop;
END
GO
CREATE PROCEDURE STU_TK_SinhVienDangKy_TheoNganh
    @Nam_nhap_hoc int = NULL,
    @Tu_ngay datetime = NULL,
    @Den_ngay datetime = NULL
AS
BEGIN
    SELECT Nganh_tuyen_sinh, COUNT(*) AS So_trung_tuyen,
        SUM(CASE WHEN Dang_ky_hoc = 1 THEN 1 ELSE 0 END) AS So_dang_ky,
        SUM(CASE WHEN Da_nhap_truong = 1 THEN 1 ELSE 0 END) AS So_nhap_truong
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @Nam_nhap_hoc
        AND (@Tu_ngay IS NULL OR Ngay_dang_ky >= @Tu_ngay) AND (@Den_ngay IS NULL OR Ngay_dang_ky <= @Den_ngay)
    GROUP BY Nganh_tuyen_sinh
    ORDER BY Nganh_tuyen_sinh;
END
GO
CREATE PROCEDURE STU_DanhSachSinhVien_Lop_GNH
    @Nam_nhap_hoc int
AS
BEGIN
    SELECT l.ID_lop, l.Ten_lop, s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_gioi_tinh, s.Ngay_sinh, s.Nganh_tuyen_sinh
    FROM STU_DanhSach d
    JOIN STU_Lop l ON l.ID_lop = d.ID_lop
    JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    WHERE s.Nam_nhap_hoc = @Nam_nhap_hoc AND d.Active = 1
    ORDER BY l.Ten_lop, s.Ho_ten, s.ID_sv;
END
GO
CREATE PROCEDURE STU_HoSoSinhVien_SelectOne
    @ID_sv int = NULL
AS
BEGIN
    SELECT ID_sv, Ma_sv, Ma_ho_so, Ho_ten, ID_gioi_tinh, Ngay_sinh, SBD, Tong_diem, Khoi_thi, Nganh_tuyen_sinh,
        Dienthoai_canhan, Email, Facebook, Nam_nhap_hoc, ID_he, Dang_ky_hoc, Da_nhap_truong, SV_ngoai_tinh,
        Ngay_nhap_hoc, UserID_tiep_nhan, UserName_tiep_nhan, Lop, ID_lop
    FROM STU_HoSoSinhVien
    WHERE ID_sv = @ID_sv;
END
GO
-- Dormitory placement at the desk: one row of the residents list KTX_DanhSachSinhVien per student, academic
-- year and term; a student stays (Dang_o_KTX) from the move-in date until the move-out date.
CREATE PROCEDURE STU_DanhSachPhongKTX_Load_List
    @Nam_hoc nvarchar(20) = NULL,
    @Id_phong_ktx int
AS
BEGIN
    SELECT p.ID_phong_ktx, p.So_phong_ktx, p.Suc_chua,
        (SELECT COUNT(*) FROM KTX_DanhSachSinhVien d
         WHERE d.ID_phong_ktx = p.ID_phong_ktx AND d.Nam_hoc = @Nam_hoc AND d.Dang_o_KTX = 1) AS So_sv_dang_o,
        p.Suc_chua - (SELECT COUNT(*) FROM KTX_DanhSachSinhVien d
         WHERE d.ID_phong_ktx = p.ID_phong_ktx AND d.Nam_hoc = @Nam_hoc AND d.Dang_o_KTX = 1) AS So_cho_trong
    FROM KTX_PhongKyTucXa p
    WHERE @Id_phong_ktx = 0 OR p.ID_phong_ktx = @Id_phong_ktx
    ORDER BY p.So_phong_ktx, p.ID_phong_ktx;
END
GO
CREATE PROCEDURE STU_DanhSachSinhVienKTX_UPD
    @ID_sv int,
    @ID_DS int,
    @ID_phong_ktx int,
    @Nam_hoc nvarchar(20) = NULL,
    @Ghi_Chu nvarchar(500) = NULL,
    @Ky int,
    @Ngay_nhap_phong datetime = NULL,
    @Ngay_tra_phong datetime = NULL,
    @Ghi_chu_nhap_phong nvarchar(500) = NULL,
    @Ghi_chu_tra_phong nvarchar(500) = NULL,
    @Dang_o_KTX bit,
    @So_thang_da_o int
AS
BEGIN
    UPDATE KTX_DanhSachSinhVien
    SET ID_phong_ktx = @ID_phong_ktx, Nam_hoc = @Nam_hoc, Ghi_chu = @Ghi_Chu, Hoc_ky = @Ky,
        Ngay_nhap_phong = @Ngay_nhap_phong, Ngay_tra_phong = @Ngay_tra_phong,
        Ghi_chu_nhap_phong = @Ghi_chu_nhap_phong, Ghi_chu_tra_phong = @Ghi_chu_tra_phong,
        Dang_o_KTX = @Dang_o_KTX, So_thang_da_o = @So_thang_da_o
    WHERE ID_ds = @ID_DS AND ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_DanhSachSinhVienKTX_INS
    @ID_sv int,
    @ID_DS int = 0,
    @ID_phong_ktx int,
    @Nam_hoc nvarchar(20) = NULL,
    @Ghi_Chu nvarchar(500) = NULL,
    @Ky int,
    @Ngay_nhap_phong datetime = NULL,
    @Ngay_tra_phong datetime = NULL,
    @Ghi_chu_nhap_phong nvarchar(500) = NULL,
    @Ghi_chu_tra_phong nvarchar(500) = NULL,
    @Ho_ten nvarchar(100) = NULL,
    @Lop nvarchar(100) = NULL,
    @So_thang_da_o int
AS
BEGIN
    INSERT INTO KTX_DanhSachSinhVien (ID_sv, ID_phong_ktx, Nam_hoc, Hoc_ky, Ghi_chu, Ngay_nhap_phong,
        Ngay_tra_phong, Ghi_chu_nhap_phong, Ghi_chu_tra_phong, Dang_o_KTX, So_thang_da_o, Ho_ten, Lop)
    SELECT @ID_sv, @ID_phong_ktx, @Nam_hoc, @Ky, @Ghi_Chu, @Ngay_nhap_phong, @Ngay_tra_phong,
        @Ghi_chu_nhap_phong, @Ghi_chu_tra_phong, CASE WHEN @Ngay_nhap_phong IS NOT NULL AND @Ngay_tra_phong IS NULL THEN 1 ELSE 0 END,
        @So_thang_da_o, @Ho_ten, @Lop
    WHERE NOT EXISTS (SELECT 1 FROM KTX_DanhSachSinhVien
        WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Ky);
    SELECT SCOPE_IDENTITY();
END
GO
