CREATE PROCEDURE SDH_DanhSachHoiDongPhanBien_Insert
    @So_qd nvarchar(50) = NULL,
    @Ngay_qd datetime,
    @Lan int,
    @ID_de_tai int,
    @Ngay_bao_ve datetime,
    @Dia_diem nvarchar(200) = NULL,
    @File_dinh_kem nvarchar(500) = NULL
AS
BEGIN
    INSERT INTO SDH_DanhSachHoiDongPhanBien (So_qd, Ngay_qd, Lan, ID_de_tai, Ngay_bao_ve, Dia_diem, File_dinh_kem)
    VALUES (@So_qd, @Ngay_qd, @Lan, @ID_de_tai, @Ngay_bao_ve, @Dia_diem, @File_dinh_kem);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBien_Update
    @ID_hoi_dong int,
    @So_qd nvarchar(50) = NULL,
    @Ngay_qd datetime,
    @Lan int,
    @ID_de_tai int,
    @Ngay_bao_ve datetime,
    @Dia_diem nvarchar(200) = NULL,
    @File_dinh_kem nvarchar(500) = NULL
AS
BEGIN
    UPDATE SDH_DanhSachHoiDongPhanBien
    SET So_qd = @So_qd, Ngay_qd = @Ngay_qd, Lan = @Lan, ID_de_tai = @ID_de_tai,
        Ngay_bao_ve = @Ngay_bao_ve, Dia_diem = @Dia_diem, File_dinh_kem = @File_dinh_kem
    WHERE ID_hoi_dong = @ID_hoi_dong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBien_Delete
    @ID_hoi_dong int
AS
BEGIN
    DELETE FROM SDH_DanhSachHoiDongPhanBienChiTiet WHERE ID_hoi_dong = @ID_hoi_dong;
    DELETE FROM SDH_DanhSachHoiDongPhanBien WHERE ID_hoi_dong = @ID_hoi_dong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBien_Load
    @ID_hoi_dong int
AS
BEGIN
    SELECT h.ID_hoi_dong, h.So_qd, h.Ngay_qd, h.Lan, h.ID_de_tai, d.Ma_de_tai, d.Ten_de_tai,
        d.ID_sv, s.Ma_sv, s.Ho_ten, h.Ngay_bao_ve, h.Dia_diem, h.File_dinh_kem
    FROM SDH_DanhSachHoiDongPhanBien h
    LEFT JOIN SDH_DeTai d ON d.ID_de_tai = h.ID_de_tai
    LEFT JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    WHERE h.ID_hoi_dong = @ID_hoi_dong;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBien_LoadByID_lops
    @Lan int,
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    SELECT h.ID_hoi_dong, h.So_qd, h.Ngay_qd, h.Lan, h.ID_de_tai, d.Ma_de_tai, d.Ten_de_tai,
        d.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, h.Ngay_bao_ve, h.Dia_diem, h.File_dinh_kem
    FROM SDH_DanhSachHoiDongPhanBien h
    INNER JOIN SDH_DeTai d ON d.ID_de_tai = h.ID_de_tai
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    WHERE h.Lan = @Lan
        AND CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    ORDER BY s.Ma_sv, h.ID_hoi_dong;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBienChiTiet_Insert
    @ID_hoi_dong int,
    @ID_chuc_danh int,
    @Danh_gia int = NULL,
    @Ma_cb nvarchar(20) = NULL
AS
BEGIN
    INSERT INTO SDH_DanhSachHoiDongPhanBienChiTiet (ID_hoi_dong, ID_chuc_danh, Danh_gia, Ma_cb)
    VALUES (@ID_hoi_dong, @ID_chuc_danh, @Danh_gia, @Ma_cb);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBienChiTiet_Delete
    @ID_hoi_dong int
AS
BEGIN
    DELETE FROM SDH_DanhSachHoiDongPhanBienChiTiet WHERE ID_hoi_dong = @ID_hoi_dong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBienChiTiet_Load
    @ID_hoi_dong int
AS
BEGIN
    SELECT c.ID_hoi_dong_chi_tiet, c.ID_hoi_dong, c.Ma_cb, cb.Ho_ten, c.ID_chuc_danh, c.Danh_gia
    FROM SDH_DanhSachHoiDongPhanBienChiTiet c
    LEFT JOIN PLAN_CanBo cb ON cb.Ma_cb = c.Ma_cb
    WHERE c.ID_hoi_dong = @ID_hoi_dong
    ORDER BY c.ID_chuc_danh, c.ID_hoi_dong_chi_tiet;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiDongPhanBienChiTiet_Update
    @ID_hoi_dong_chi_tiet int,
    @Danh_gia int = NULL
AS
BEGIN
    UPDATE SDH_DanhSachHoiDongPhanBienChiTiet
    SET Danh_gia = @Danh_gia
    WHERE ID_hoi_dong_chi_tiet = @ID_hoi_dong_chi_tiet;
    SELECT @@ROWCOUNT;
END
GO
