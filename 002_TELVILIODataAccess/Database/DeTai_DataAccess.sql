CREATE PROCEDURE SDH_DanhSachDeTai_HienThi
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    SELECT d.ID_de_tai, d.Ma_de_tai, d.Ten_de_tai, d.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop,
        d.ID_cb_1, cb1.Ma_cb AS Ma_cb_1, cb1.Ho_ten AS Ho_ten_cb_1,
        d.ID_cb_2, cb2.Ma_cb AS Ma_cb_2, cb2.Ho_ten AS Ho_ten_cb_2,
        d.Nam, d.Dot_bao_ve, d.Da_hoan_thanh, d.Muc_tieu_de_tai, d.Noi_dung
    FROM SDH_DeTai d
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    LEFT JOIN PLAN_CanBo cb1 ON cb1.ID_cb = d.ID_cb_1
    LEFT JOIN PLAN_CanBo cb2 ON cb2.ID_cb = d.ID_cb_2
    WHERE CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    ORDER BY s.Ma_sv, d.ID_de_tai;
END
GO
CREATE PROCEDURE SDH_Nam_Dot_Load
AS
BEGIN
    SELECT DISTINCT Nam, Dot_bao_ve
    FROM SDH_DeTai
    ORDER BY Nam DESC, Dot_bao_ve;
END
GO
CREATE PROCEDURE SDH_DeTai_ThemMoi
    @ID_sv int,
    @ID_cb int,
    @ID_cb1 int,
    @Ma_de_tai nvarchar(50) = NULL,
    @Ten_de_tai_vn nvarchar(500) = NULL,
    @Nam int,
    @Dot_bao_ve int,
    @Da_hoan_thanh bit,
    @Muc_tieu_de_tai nvarchar(max) = NULL,
    @Noi_dung nvarchar(max) = NULL
AS
BEGIN
    INSERT INTO SDH_DeTai (ID_sv, ID_cb_1, ID_cb_2, Ma_de_tai, Ten_de_tai, Nam, Dot_bao_ve, Da_hoan_thanh, Muc_tieu_de_tai, Noi_dung)
    VALUES (@ID_sv, @ID_cb, @ID_cb1, @Ma_de_tai, @Ten_de_tai_vn, @Nam, @Dot_bao_ve, @Da_hoan_thanh, @Muc_tieu_de_tai, @Noi_dung);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DeTai_Xoa
    @ID_de_tai int
AS
BEGIN
    DELETE FROM SDH_DeTai WHERE ID_de_tai = @ID_de_tai;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_CheckExits_DeTai
    @ID_sv int
AS
BEGIN
    SELECT COUNT(*) FROM SDH_DeTai WHERE ID_sv = @ID_sv;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDong_Load
    @Dot_bao_ve int,
    @Nam_bao_ve int
AS
BEGIN
    SELECT ID_hd, So_qd, Ngay_lap, Ten_hd, Nam_hd, Dot_bao_ve_hd, ID_tb
    FROM SDH_DanhSachHoiDong
    WHERE Dot_bao_ve_hd = @Dot_bao_ve AND Nam_hd = @Nam_bao_ve
    ORDER BY ID_hd;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongChiTiet_Load
    @ID_hd int
AS
BEGIN
    SELECT c.ID_hd_chi_tiet, c.ID_hd, c.ID_cb, cb.Ma_cb, cb.Ho_ten, c.ID_chuc_danh_hd
    FROM SDH_DanhSachHoiDongChiTiet c
    LEFT JOIN PLAN_CanBo cb ON cb.ID_cb = c.ID_cb
    WHERE c.ID_hd = @ID_hd
    ORDER BY c.ID_chuc_danh_hd, c.ID_hd_chi_tiet;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDong_INS
    @So_qd nvarchar(50) = NULL,
    @Ngay_lap datetime,
    @Ten_hd nvarchar(200) = NULL,
    @Nam_hd int,
    @Dot_bao_ve_hd int,
    @ID_tb int
AS
BEGIN
    INSERT INTO SDH_DanhSachHoiDong (So_qd, Ngay_lap, Ten_hd, Nam_hd, Dot_bao_ve_hd, ID_tb)
    VALUES (@So_qd, @Ngay_lap, @Ten_hd, @Nam_hd, @Dot_bao_ve_hd, @ID_tb);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDong_DEL
    @ID_hd int
AS
BEGIN
    DELETE FROM SDH_DanhSachHoiDongChiTiet WHERE ID_hd = @ID_hd;
    DELETE FROM SDH_DanhSachHoiDong WHERE ID_hd = @ID_hd;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongChiTiet_INS
    @ID_hd int,
    @ID_cb int,
    @ID_chuc_danh_hd int
AS
BEGIN
    INSERT INTO SDH_DanhSachHoiDongChiTiet (ID_hd, ID_cb, ID_chuc_danh_hd)
    VALUES (@ID_hd, @ID_cb, @ID_chuc_danh_hd);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongChiTiet_UPD
    @ID_hd int,
    @Ma_cb nvarchar(20) = NULL,
    @ID_chuc_danh_hd int
AS
BEGIN
    UPDATE SDH_DanhSachHoiDongChiTiet
    SET ID_chuc_danh_hd = @ID_chuc_danh_hd
    WHERE ID_hd = @ID_hd
        AND ID_cb IN (SELECT ID_cb FROM PLAN_CanBo WHERE Ma_cb = @Ma_cb);
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongChiTiet_DEL
    @ID_hd_chi_tiet int
AS
BEGIN
    DELETE FROM SDH_DanhSachHoiDongChiTiet WHERE ID_hd_chi_tiet = @ID_hd_chi_tiet;
    SELECT @@ROWCOUNT;
END
GO
