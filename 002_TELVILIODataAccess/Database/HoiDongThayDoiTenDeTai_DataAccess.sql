CREATE PROCEDURE SDH_HoiDongThayDoiTenDeTai_Insert
    @So_qd nvarchar(50) = NULL,
    @Ngay_qd datetime,
    @Ten_de_tai nvarchar(500) = NULL,
    @Noi_dung nvarchar(max) = NULL,
    @ID_de_tai int
AS
BEGIN
    INSERT INTO SDH_HoiDongThayDoiTenDeTai (So_qd, Ngay_qd, Ten_de_tai, Noi_dung, ID_de_tai)
    VALUES (@So_qd, @Ngay_qd, @Ten_de_tai, @Noi_dung, @ID_de_tai);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_HoiDongThayDoiTenDeTai_Update
    @ID_hoi_dong int,
    @So_qd nvarchar(50) = NULL,
    @Ngay_qd datetime,
    @Ten_de_tai nvarchar(500) = NULL,
    @Noi_dung nvarchar(max) = NULL
AS
BEGIN
    UPDATE SDH_HoiDongThayDoiTenDeTai
    SET So_qd = @So_qd, Ngay_qd = @Ngay_qd, Ten_de_tai = @Ten_de_tai, Noi_dung = @Noi_dung
    WHERE ID_hoi_dong = @ID_hoi_dong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_HoiDongThayDoiTenDeTai_Delete
    @ID_hoi_dong int
AS
BEGIN
    DELETE FROM SDH_HoiDongThayDoiTenDeTaiChiTiet WHERE ID_hoi_dong = @ID_hoi_dong;
    DELETE FROM SDH_HoiDongThayDoiTenDeTai WHERE ID_hoi_dong = @ID_hoi_dong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_HoiDongThayDoiTenDeTai_Load
    @ID_hoi_dong int
AS
BEGIN
    SELECT h.ID_hoi_dong, h.So_qd, h.Ngay_qd, h.Ten_de_tai, h.Noi_dung, h.ID_de_tai,
        d.Ma_de_tai, d.Ten_de_tai AS Ten_de_tai_cu,
        c.ID_hoi_dong_chi_tiet, c.Ma_cb, cb.Ho_ten, c.ID_chuc_danh
    FROM SDH_HoiDongThayDoiTenDeTai h
    LEFT JOIN SDH_DeTai d ON d.ID_de_tai = h.ID_de_tai
    LEFT JOIN SDH_HoiDongThayDoiTenDeTaiChiTiet c ON c.ID_hoi_dong = h.ID_hoi_dong
    LEFT JOIN PLAN_CanBo cb ON cb.Ma_cb = c.Ma_cb
    WHERE h.ID_hoi_dong = @ID_hoi_dong
    ORDER BY c.ID_chuc_danh, c.ID_hoi_dong_chi_tiet;
END
GO
CREATE PROCEDURE SDH_HoiDongThayDoiTenDeTaiChiTiet_Insert
    @ID_hoi_dong int,
    @Ma_cb nvarchar(20) = NULL,
    @ID_chuc_danh int
AS
BEGIN
    INSERT INTO SDH_HoiDongThayDoiTenDeTaiChiTiet (ID_hoi_dong, Ma_cb, ID_chuc_danh)
    VALUES (@ID_hoi_dong, @Ma_cb, @ID_chuc_danh);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_HoiDongThayDoiTenDeTaiChiTiet_Delete_ByHoiDong
    @ID_hoi_dong int
AS
BEGIN
    DELETE FROM SDH_HoiDongThayDoiTenDeTaiChiTiet WHERE ID_hoi_dong = @ID_hoi_dong;
    SELECT @@ROWCOUNT;
END
GO
