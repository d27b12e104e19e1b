CREATE PROCEDURE SDH_KetQuaRaSoat_Insert
    @ID_de_tai int,
    @Lan int,
    @Ngay_nhan datetime,
    @Ngay_thong_bao_ket_qua datetime,
    @Ma_cb nvarchar(20) = NULL,
    @Ty_le_trung_lap float,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ket_luan nvarchar(max) = NULL
AS
BEGIN
    INSERT INTO SDH_KetQuaRaSoat (ID_de_tai, Lan, Ngay_nhan, Ngay_thong_bao_ket_qua, Ma_cb, Ty_le_trung_lap, File_dinh_kem, Ket_luan)
    VALUES (@ID_de_tai, @Lan, @Ngay_nhan, @Ngay_thong_bao_ket_qua, @Ma_cb, @Ty_le_trung_lap, @File_dinh_kem, @Ket_luan);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE SDH_KetQuaRaSoat_Update
    @ID int,
    @ID_de_tai int,
    @Lan int,
    @Ngay_nhan datetime,
    @Ngay_thong_bao_ket_qua datetime,
    @Ma_cb nvarchar(20) = NULL,
    @Ty_le_trung_lap float,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ket_luan nvarchar(max) = NULL
AS
BEGIN
    UPDATE SDH_KetQuaRaSoat
    SET ID_de_tai = @ID_de_tai, Lan = @Lan, Ngay_nhan = @Ngay_nhan, Ngay_thong_bao_ket_qua = @Ngay_thong_bao_ket_qua,
        Ma_cb = @Ma_cb, Ty_le_trung_lap = @Ty_le_trung_lap, File_dinh_kem = @File_dinh_kem, Ket_luan = @Ket_luan
    WHERE ID = @ID;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_KetQuaRaSoat_Delete
    @ID int
AS
BEGIN
    DELETE FROM SDH_KetQuaRaSoat WHERE ID = @ID;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE SDH_KetQuaRaSoat_Load
    @ID int
AS
BEGIN
    SELECT k.ID, k.ID_de_tai, d.Ma_de_tai, d.Ten_de_tai, d.ID_sv, s.Ma_sv, s.Ho_ten, k.Lan, k.Ngay_nhan,
        k.Ngay_thong_bao_ket_qua, k.Ma_cb, cb.Ho_ten AS Ho_ten_cb, k.Ty_le_trung_lap, k.File_dinh_kem, k.Ket_luan
    FROM SDH_KetQuaRaSoat k
    LEFT JOIN SDH_DeTai d ON d.ID_de_tai = k.ID_de_tai
    LEFT JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    LEFT JOIN PLAN_CanBo cb ON cb.Ma_cb = k.Ma_cb
    WHERE k.ID = @ID;
END
GO
CREATE PROCEDURE SDH_KetQuaRaSoat_LoadByID_lops
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    SELECT k.ID, k.ID_de_tai, d.Ma_de_tai, d.Ten_de_tai, d.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, k.Lan, k.Ngay_nhan,
        k.Ngay_thong_bao_ket_qua, k.Ma_cb, cb.Ho_ten AS Ho_ten_cb, k.Ty_le_trung_lap, k.File_dinh_kem, k.Ket_luan
    FROM SDH_KetQuaRaSoat k
    INNER JOIN SDH_DeTai d ON d.ID_de_tai = k.ID_de_tai
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    LEFT JOIN PLAN_CanBo cb ON cb.Ma_cb = k.Ma_cb
    WHERE CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    ORDER BY s.Ma_sv, k.Lan;
END
GO
