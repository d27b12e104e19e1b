CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoa_Insert
    @ID_de_tai int,
    @Lan int,
    @Thoi_gian datetime,
    @Ten_hoi_thao nvarchar(500) = NULL,
    @Danh_gia int,
    @Noi_dung nvarchar(max) = NULL
AS
BEGIN
    INSERT INTO SDH_DanhSachHoiThaoCapKhoa (ID_de_tai, Lan, Thoi_gian, Ten_hoi_thao, Danh_gia, Noi_dung)
    VALUES (@ID_de_tai, @Lan, @Thoi_gian, @Ten_hoi_thao, @Danh_gia, @Noi_dung);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoa_Update
    @ID_de_tai int,
    @Lan int,
    @Thoi_gian datetime,
    @Ten_hoi_thao nvarchar(500) = NULL,
    @Danh_gia int,
    @ID_hoi_thao int,
    @Noi_dung nvarchar(max) = NULL
AS
BEGIN
    UPDATE SDH_DanhSachHoiThaoCapKhoa SET ID_de_tai = @ID_de_tai, Lan = @Lan, Thoi_gian = @Thoi_gian, Ten_hoi_thao = @Ten_hoi_thao, Danh_gia = @Danh_gia, Noi_dung = @Noi_dung
    WHERE ID_hoi_thao = @ID_hoi_thao;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoa_Delete
    @ID_hoi_thao int
AS
BEGIN
    DELETE FROM SDH_DanhSachHoiThaoCapKhoaChiTiet WHERE ID_hoi_thao = @ID_hoi_thao;
    DELETE FROM SDH_DanhSachHoiThaoCapKhoa WHERE ID_hoi_thao = @ID_hoi_thao;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoa_Load
    @ID_hoi_thao int
AS
BEGIN
    SELECT h.ID_hoi_thao, h.ID_de_tai, h.Lan, h.Thoi_gian, h.Ten_hoi_thao, h.Danh_gia, h.Noi_dung, d.Ten_de_tai, d.ID_sv
    FROM SDH_DanhSachHoiThaoCapKhoa h
    LEFT JOIN SDH_DeTai d ON d.ID_de_tai = h.ID_de_tai
    WHERE h.ID_hoi_thao = @ID_hoi_thao;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoa_LoadByID_lops
    @Lan int,
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    SELECT h.ID_hoi_thao, h.ID_de_tai, h.Lan, h.Thoi_gian, h.Ten_hoi_thao, h.Danh_gia, h.Noi_dung, d.Ten_de_tai, sv.ID_sv, sv.Ma_sv, sv.Ho_ten, sv.ID_lop, l.Ten_lop
    FROM SDH_DanhSachHoiThaoCapKhoa h
    JOIN SDH_DeTai d ON d.ID_de_tai = h.ID_de_tai
    JOIN STU_HoSoSinhVien sv ON sv.ID_sv = d.ID_sv
    LEFT JOIN STU_Lop l ON l.ID_lop = sv.ID_lop
    WHERE h.Lan = @Lan
    AND CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', sv.ID_lop, ',%')
    ORDER BY sv.ID_lop, sv.Ma_sv, h.Thoi_gian;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoaChiTiet_Insert
    @ID_hoi_thao int,
    @ID_chuc_danh int,
    @isVang_mat bit,
    @Ma_cb nvarchar(20) = NULL
AS
BEGIN
    INSERT INTO SDH_DanhSachHoiThaoCapKhoaChiTiet (ID_hoi_thao, ID_chuc_danh, IsVang_mat, Ma_cb)
    VALUES (@ID_hoi_thao, @ID_chuc_danh, @isVang_mat, @Ma_cb);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoaChiTiet_Delete
    @ID_hoi_thao int
AS
BEGIN
    DELETE FROM SDH_DanhSachHoiThaoCapKhoaChiTiet WHERE ID_hoi_thao = @ID_hoi_thao;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoaChiTiet_Load
    @ID_hoi_thao int
AS
BEGIN
    SELECT ct.ID_hoi_thao_chi_tiet, ct.ID_hoi_thao, ct.ID_chuc_danh, ct.IsVang_mat, ct.Ma_cb, cb.ID_cb, cb.Ho_ten
    FROM SDH_DanhSachHoiThaoCapKhoaChiTiet ct
    LEFT JOIN PLAN_CanBo cb ON cb.Ma_cb = ct.Ma_cb
    WHERE ct.ID_hoi_thao = @ID_hoi_thao
    ORDER BY ct.ID_chuc_danh, ct.ID_hoi_thao_chi_tiet;
END
GO
CREATE PROCEDURE SDH_DanhSachHoiThaoCapKhoaChiTiet_Update
    @ID_hoi_thao_chi_tiet int,
    @IsVang_mat bit
AS
BEGIN
    UPDATE SDH_DanhSachHoiThaoCapKhoaChiTiet SET IsVang_mat = @IsVang_mat
    WHERE ID_hoi_thao_chi_tiet = @ID_hoi_thao_chi_tiet;
    SELECT @@ROWCOUNT;
END
GO
