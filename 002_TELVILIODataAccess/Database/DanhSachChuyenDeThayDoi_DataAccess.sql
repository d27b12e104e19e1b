CREATE PROCEDURE SDH_DanhSachChuyenDeThayDoi_Insert
    @ID_thay_doi int,
    @ID_de_tai int,
    @Loai_thay_doi int,
    @So_qd nvarchar(50) = NULL,
    @Ngay_qd datetime,
    @Ten_de_tai_cu nvarchar(500) = NULL,
    @Ten_de_tai_moi nvarchar(500) = NULL,
    @Don_vi_sinh_hoat_cu nvarchar(200) = NULL,
    @Don_vi_sinh_hoat_moi nvarchar(200) = NULL,
    @Ma_cb_cu nvarchar(20) = NULL,
    @Ma_cb_moi nvarchar(20) = NULL
AS
BEGIN
    INSERT INTO SDH_DanhSachChuyenDeThayDoi (ID_thay_doi, ID_de_tai, Loai_thay_doi, So_qd, Ngay_qd, Ten_de_tai_cu, Ten_de_tai_moi,
        Don_vi_sinh_hoat_cu, Don_vi_sinh_hoat_moi, Ma_cb_cu, Ma_cb_moi)
    VALUES (@ID_thay_doi, @ID_de_tai, @Loai_thay_doi, @So_qd, @Ngay_qd, @Ten_de_tai_cu, @Ten_de_tai_moi,
        @Don_vi_sinh_hoat_cu, @Don_vi_sinh_hoat_moi, @Ma_cb_cu, @Ma_cb_moi);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_DanhSachChuyenDeThayDoi_Delete
    @ID_thay_doi int,
    @ID_de_tai int
AS
BEGIN
    DELETE FROM SDH_DanhSachChuyenDeThayDoi WHERE ID_thay_doi = @ID_thay_doi AND ID_de_tai = @ID_de_tai;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_DanhSachChuyenDeThayDoi_Load
    @ID_hoi_dong int
AS
BEGIN
    SELECT t.ID_chuyen_de_thay_doi, t.ID_thay_doi, t.ID_de_tai, d.Ma_de_tai, d.Ten_de_tai, d.ID_sv, s.Ma_sv, s.Ho_ten,
        t.Loai_thay_doi, t.So_qd, t.Ngay_qd, t.Ten_de_tai_cu, t.Ten_de_tai_moi,
        t.Don_vi_sinh_hoat_cu, t.Don_vi_sinh_hoat_moi, t.Ma_cb_cu, t.Ma_cb_moi
    FROM SDH_DanhSachChuyenDeThayDoi t
    LEFT JOIN SDH_DeTai d ON d.ID_de_tai = t.ID_de_tai
    LEFT JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    WHERE t.ID_thay_doi = @ID_hoi_dong
    ORDER BY t.ID_chuyen_de_thay_doi;
END
GO
