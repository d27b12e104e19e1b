CREATE PROCEDURE STU_HoSoSinhVien_DanhSachCoBaoHiem
    @Nam_hoc nvarchar(20)
AS
BEGIN
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, b.ID_bao_hiem, b.Nam_hoc, b.Dot, b.Ma_so_bao_hiem,
        b.Ngay_cap_bao_hiem, b.Ngay_het_han_bao_hiem, b.Ly_do, b.Noi_dang_ky_kham_benh,
        b.Mua_tai_truong, b.Dac_biet, b.CoMa_BHYT_MuangoaiID
    FROM STU_HoSoSinhVien s
    INNER JOIN STU_BaoHiem b ON b.ID_sv = s.ID_sv
    WHERE b.Nam_hoc = @Nam_hoc AND LEN(ISNULL(b.Ma_so_bao_hiem, '')) > 0
    ORDER BY s.Ma_sv;
END
GO
CREATE PROCEDURE STU_HoSoSinhVien_DanhSachChuaCoBaoHiem
    @Nam_hoc nvarchar(20)
AS
BEGIN
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop
    FROM STU_HoSoSinhVien s
    WHERE NOT EXISTS (SELECT 1 FROM STU_BaoHiem b
        WHERE b.ID_sv = s.ID_sv AND b.Nam_hoc = @Nam_hoc AND LEN(ISNULL(b.Ma_so_bao_hiem, '')) > 0)
    ORDER BY s.Ma_sv;
END
GO
CREATE PROCEDURE STU_BaoHiem_DanhSachKhongMuaTaiTruong
    @Nam_hoc nvarchar(20)
AS
BEGIN
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, b.ID_bao_hiem, b.Nam_hoc, b.Ma_so_bao_hiem,
        b.Ngay_cap_bao_hiem, b.Ngay_het_han_bao_hiem, b.Ly_do, b.Noi_dang_ky_kham_benh, b.Dac_biet
    FROM STU_HoSoSinhVien s
    INNER JOIN STU_BaoHiem b ON b.ID_sv = s.ID_sv
    WHERE b.Nam_hoc = @Nam_hoc AND b.Mua_tai_truong = 0
    ORDER BY s.Ma_sv;
END
GO
CREATE PROCEDURE STU_Update_BHYT
    @ID_sv int,
    @Ngay_cap_bao_hiem datetime,
    @Ngay_het_han_bao_hiem datetime,
    @Dot nvarchar(20),
    @Nam_hoc nvarchar(20),
    @Ly_do nvarchar(500),
    @Ma_so_bao_hiem nvarchar(50),
    @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem int
AS
BEGIN
    -- bought at school; one record per student and school year: update it, or add it
    UPDATE STU_BaoHiem
    SET Ngay_cap_bao_hiem = @Ngay_cap_bao_hiem, Ngay_het_han_bao_hiem = @Ngay_het_han_bao_hiem,
        Dot = @Dot, Ly_do = @Ly_do, Ma_so_bao_hiem = @Ma_so_bao_hiem,
        IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem = @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem,
        Mua_tai_truong = 1, Dac_biet = 0
    WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc;
    INSERT INTO STU_BaoHiem (ID_sv, Nam_hoc, Ngay_cap_bao_hiem, Ngay_het_han_bao_hiem, Dot, Ly_do,
        Ma_so_bao_hiem, IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem, Mua_tai_truong, Dac_biet)
    SELECT @ID_sv, @Nam_hoc, @Ngay_cap_bao_hiem, @Ngay_het_han_bao_hiem, @Dot, @Ly_do,
        @Ma_so_bao_hiem, @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem, 1, 0
    WHERE EXISTS (SELECT 1 FROM STU_HoSoSinhVien WHERE ID_sv = @ID_sv)
        AND NOT EXISTS (SELECT 1 FROM STU_BaoHiem WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc);
    SELECT ID_bao_hiem FROM STU_BaoHiem WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc;
END
GO
CREATE PROCEDURE STU_KhongCoBaoHiem_Update
    @ID_sv int,
    @Ngay_cap_bao_hiem datetime,
    @Ngay_het_han_bao_hiem datetime,
    @Dot nvarchar(20),
    @Nam_hoc nvarchar(20),
    @Ly_do nvarchar(500),
    @Ma_so_bao_hiem nvarchar(50),
    @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem int,
    @Noi_dang_ky_kham_benh int
AS
BEGIN
    -- not bought at school: the student's own card (if any), the reason and the registered clinic
    UPDATE STU_BaoHiem
    SET Ngay_cap_bao_hiem = @Ngay_cap_bao_hiem, Ngay_het_han_bao_hiem = @Ngay_het_han_bao_hiem,
        Dot = @Dot, Ly_do = @Ly_do, Ma_so_bao_hiem = @Ma_so_bao_hiem,
        IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem = @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem,
        Noi_dang_ky_kham_benh = @Noi_dang_ky_kham_benh, Mua_tai_truong = 0, Dac_biet = 0
    WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc;
    INSERT INTO STU_BaoHiem (ID_sv, Nam_hoc, Ngay_cap_bao_hiem, Ngay_het_han_bao_hiem, Dot, Ly_do,
        Ma_so_bao_hiem, IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem, Noi_dang_ky_kham_benh, Mua_tai_truong, Dac_biet)
    SELECT @ID_sv, @Nam_hoc, @Ngay_cap_bao_hiem, @Ngay_het_han_bao_hiem, @Dot, @Ly_do,
        @Ma_so_bao_hiem, @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem, @Noi_dang_ky_kham_benh, 0, 0
    WHERE EXISTS (SELECT 1 FROM STU_HoSoSinhVien WHERE ID_sv = @ID_sv)
        AND NOT EXISTS (SELECT 1 FROM STU_BaoHiem WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc);
    SELECT ID_bao_hiem FROM STU_BaoHiem WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc;
END
GO
CREATE PROCEDURE Cap_Nhat_BHYT_DacBiet
    @ID_sv int,
    @Ma_the_BH nvarchar(50) = NULL,
    @Ngay_cap datetime,
    @Ngay_het_han datetime,
    @Nam_hoc nvarchar(20) = NULL,
    @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem int
AS
BEGIN
    -- special (not school-bought) insurance of a student for a school year
    UPDATE STU_BaoHiem
    SET Ma_so_bao_hiem = @Ma_the_BH, Ngay_cap_bao_hiem = @Ngay_cap, Ngay_het_han_bao_hiem = @Ngay_het_han,
        IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem = @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem,
        Mua_tai_truong = 0, Dac_biet = 1
    WHERE ID_sv = @ID_sv AND ISNULL(Nam_hoc, '') = ISNULL(@Nam_hoc, '');
    INSERT INTO STU_BaoHiem (ID_sv, Nam_hoc, Ma_so_bao_hiem, Ngay_cap_bao_hiem, Ngay_het_han_bao_hiem,
        IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem, Mua_tai_truong, Dac_biet)
    SELECT @ID_sv, @Nam_hoc, @Ma_the_BH, @Ngay_cap, @Ngay_het_han,
        @IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem, 0, 1
    WHERE EXISTS (SELECT 1 FROM STU_HoSoSinhVien WHERE ID_sv = @ID_sv)
        AND NOT EXISTS (SELECT 1 FROM STU_BaoHiem WHERE ID_sv = @ID_sv AND ISNULL(Nam_hoc, '') = ISNULL(@Nam_hoc, ''));
    SELECT ID_bao_hiem FROM STU_BaoHiem WHERE ID_sv = @ID_sv AND ISNULL(Nam_hoc, '') = ISNULL(@Nam_hoc, '');
END
GO
CREATE PROCEDURE STU_Xoa_BHYT
    @ID_sv int,
    @nam_hoc nvarchar(20) = NULL
AS
BEGIN
    DELETE FROM STU_BaoHiem WHERE ID_sv = @ID_sv AND Nam_hoc = @nam_hoc;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_HoSoSinhVien_BaoHiemDacBiet_Import
    @Ma_sv nvarchar(20),
    @Nam_hoc nvarchar(20),
    @CoMa_BHYT_MuangoaiID int,
    @Ma_the_bh nvarchar(50),
    @Ngay_cap datetime,
    @Ngay_het_han datetime
AS
BEGIN
    -- the student is named by code; an unknown code stores nothing (answer 0)
    UPDATE STU_BaoHiem
    SET CoMa_BHYT_MuangoaiID = @CoMa_BHYT_MuangoaiID, Ma_so_bao_hiem = @Ma_the_bh,
        Ngay_cap_bao_hiem = @Ngay_cap, Ngay_het_han_bao_hiem = @Ngay_het_han, Mua_tai_truong = 0, Dac_biet = 1
    WHERE Nam_hoc = @Nam_hoc AND ID_sv IN (SELECT ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv = @Ma_sv);
    INSERT INTO STU_BaoHiem (ID_sv, Nam_hoc, CoMa_BHYT_MuangoaiID, Ma_so_bao_hiem, Ngay_cap_bao_hiem,
        Ngay_het_han_bao_hiem, Mua_tai_truong, Dac_biet)
    SELECT s.ID_sv, @Nam_hoc, @CoMa_BHYT_MuangoaiID, @Ma_the_bh, @Ngay_cap, @Ngay_het_han, 0, 1
    FROM STU_HoSoSinhVien s
    WHERE s.Ma_sv = @Ma_sv
        AND NOT EXISTS (SELECT 1 FROM STU_BaoHiem b WHERE b.ID_sv = s.ID_sv AND b.Nam_hoc = @Nam_hoc);
    SELECT b.ID_bao_hiem
    FROM STU_BaoHiem b
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = b.ID_sv
    WHERE s.Ma_sv = @Ma_sv AND b.Nam_hoc = @Nam_hoc;
END
GO
CREATE PROCEDURE STU_HoSoSinhVien_CoBaoHiem_Import
    @Ma_sv nvarchar(20),
    @Nam_hoc nvarchar(20),
    @Ma_th_bh nvarchar(50),
    @Ngay_cap_bao_hiem datetime,
    @Ngay_het_han_bao_hiem datetime,
    @Dot nvarchar(20),
    @Ly_do nvarchar(500)
AS
BEGIN
    -- a card bought at school, the student named by code; an unknown code stores nothing (answer 0)
    UPDATE STU_BaoHiem
    SET Ma_so_bao_hiem = @Ma_th_bh, Ngay_cap_bao_hiem = @Ngay_cap_bao_hiem,
        Ngay_het_han_bao_hiem = @Ngay_het_han_bao_hiem, Dot = @Dot, Ly_do = @Ly_do,
        Mua_tai_truong = 1, Dac_biet = 0
    WHERE Nam_hoc = @Nam_hoc AND ID_sv IN (SELECT ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv = @Ma_sv);
    INSERT INTO STU_BaoHiem (ID_sv, Nam_hoc, Ma_so_bao_hiem, Ngay_cap_bao_hiem, Ngay_het_han_bao_hiem,
        Dot, Ly_do, Mua_tai_truong, Dac_biet)
    SELECT s.ID_sv, @Nam_hoc, @Ma_th_bh, @Ngay_cap_bao_hiem, @Ngay_het_han_bao_hiem, @Dot, @Ly_do, 1, 0
    FROM STU_HoSoSinhVien s
    WHERE s.Ma_sv = @Ma_sv
        AND NOT EXISTS (SELECT 1 FROM STU_BaoHiem b WHERE b.ID_sv = s.ID_sv AND b.Nam_hoc = @Nam_hoc);
    SELECT b.ID_bao_hiem
    FROM STU_BaoHiem b
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = b.ID_sv
    WHERE s.Ma_sv = @Ma_sv AND b.Nam_hoc = @Nam_hoc;
END
GO
