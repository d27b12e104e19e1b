CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_Insert
    @ID_y_tuong_hoi_dong_de_cuong int,
    @Danh_gia_cb1 bit,
    @Danh_gia_cb2 bit,
    @Danh_gia_cb3 bit,
    @Danh_gia_cb4 bit,
    @Danh_gia_cb5 bit,
    @Ket_luan_hoi_dong bit,
    @Y_kien_hoi_dong nvarchar(max) = NULL
AS
BEGIN
    INSERT INTO NCS_BaoVeDeCuong_DanhGia (ID_y_tuong_hoi_dong_de_cuong, Danh_gia_cb1, Danh_gia_cb2, Danh_gia_cb3, Danh_gia_cb4, Danh_gia_cb5, Ket_luan_hoi_dong, Y_kien_hoi_dong)
    VALUES (@ID_y_tuong_hoi_dong_de_cuong, @Danh_gia_cb1, @Danh_gia_cb2, @Danh_gia_cb3, @Danh_gia_cb4, @Danh_gia_cb5, @Ket_luan_hoi_dong, @Y_kien_hoi_dong);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_Update
    @ID_hoi_dong_danh_gia_de_cuong int,
    @ID_y_tuong_hoi_dong_de_cuong int,
    @Danh_gia_cb1 bit,
    @Danh_gia_cb2 bit,
    @Danh_gia_cb3 bit,
    @Danh_gia_cb4 bit,
    @Danh_gia_cb5 bit,
    @Ket_luan_hoi_dong bit,
    @Y_kien_hoi_dong nvarchar(max) = NULL
AS
BEGIN
    UPDATE NCS_BaoVeDeCuong_DanhGia SET
        ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong, Danh_gia_cb1 = @Danh_gia_cb1, Danh_gia_cb2 = @Danh_gia_cb2, Danh_gia_cb3 = @Danh_gia_cb3,
        Danh_gia_cb4 = @Danh_gia_cb4, Danh_gia_cb5 = @Danh_gia_cb5, Ket_luan_hoi_dong = @Ket_luan_hoi_dong, Y_kien_hoi_dong = @Y_kien_hoi_dong
    WHERE ID_hoi_dong_danh_gia_de_cuong = @ID_hoi_dong_danh_gia_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_Delete
    @ID_hoi_dong_danh_gia_de_cuong int
AS
BEGIN
    DELETE FROM NCS_BaoVeDeCuong_DanhGia WHERE ID_hoi_dong_danh_gia_de_cuong = @ID_hoi_dong_danh_gia_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_Load
    @ID_sv int
AS
BEGIN
    SELECT e.*, h.ID_luan_an_y_tuong, h.Lan_bao_ve, h.So_quyet_dinh, h.Ngay_quyet_dinh,
        h.Ma_cb1, h.Ho_ten_cb1, h.Ma_cb2, h.Ho_ten_cb2, h.Ma_cb3, h.Ho_ten_cb3, h.Ma_cb4, h.Ho_ten_cb4, h.Ma_cb5, h.Ho_ten_cb5, y.ID_sv
    FROM NCS_BaoVeDeCuong_DanhGia e
    JOIN NCS_BaoVeDeCuong_HoiDong h ON h.ID_y_tuong_hoi_dong_de_cuong = e.ID_y_tuong_hoi_dong_de_cuong
    JOIN NCS_LuanAnDangKyYTuong y ON y.ID_luan_an_y_tuong = h.ID_luan_an_y_tuong
    WHERE y.ID_sv = @ID_sv
    ORDER BY h.Lan_bao_ve, e.ID_hoi_dong_danh_gia_de_cuong;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia
    @ID_sv int
AS
BEGIN
    SELECT CASE WHEN EXISTS (
        SELECT e.ID_hoi_dong_danh_gia_de_cuong FROM NCS_BaoVeDeCuong_DanhGia e
        JOIN NCS_BaoVeDeCuong_HoiDong h ON h.ID_y_tuong_hoi_dong_de_cuong = e.ID_y_tuong_hoi_dong_de_cuong
        JOIN NCS_LuanAnDangKyYTuong y ON y.ID_luan_an_y_tuong = h.ID_luan_an_y_tuong
        WHERE y.ID_sv = @ID_sv
    ) THEN 1 ELSE 0 END;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Insert
    @ID_y_tuong_hoi_dong_de_cuong int,
    @Danh_gia_cb1 bit,
    @Ket_luan_hoi_dong bit,
    @Y_kien_hoi_dong nvarchar(max) = NULL
AS
BEGIN
    INSERT INTO NCS_BaoVeDeCuong_DanhGia_HoiDongKin (ID_y_tuong_hoi_dong_de_cuong, Danh_gia_cb1, Ket_luan_hoi_dong, Y_kien_hoi_dong)
    VALUES (@ID_y_tuong_hoi_dong_de_cuong, @Danh_gia_cb1, @Ket_luan_hoi_dong, @Y_kien_hoi_dong);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Update
    @ID_hoi_dong_danh_gia_de_cuong int,
    @ID_y_tuong_hoi_dong_de_cuong int,
    @Danh_gia_cb1 bit,
    @Ket_luan_hoi_dong bit,
    @Y_kien_hoi_dong nvarchar(max) = NULL
AS
BEGIN
    UPDATE NCS_BaoVeDeCuong_DanhGia_HoiDongKin SET
        ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong, Danh_gia_cb1 = @Danh_gia_cb1, Ket_luan_hoi_dong = @Ket_luan_hoi_dong, Y_kien_hoi_dong = @Y_kien_hoi_dong
    WHERE ID_hoi_dong_danh_gia_de_cuong = @ID_hoi_dong_danh_gia_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Delete
    @ID_hoi_dong_danh_gia_de_cuong int
AS
BEGIN
    DELETE FROM NCS_BaoVeDeCuong_DanhGia_HoiDongKin WHERE ID_hoi_dong_danh_gia_de_cuong = @ID_hoi_dong_danh_gia_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_HoiDongKin_Load
    @ID_sv int
AS
BEGIN
    SELECT e.*, h.ID_luan_an_y_tuong, h.Lan_bao_ve, h.So_quyet_dinh, h.Ngay_quyet_dinh, h.Ma_cb1, h.ID_chuc_danh_cb1, y.ID_sv
    FROM NCS_BaoVeDeCuong_DanhGia_HoiDongKin e
    JOIN NCS_BaoVeDeCuong_HoiDongKin h ON h.ID_y_tuong_hoi_dong_de_cuong = e.ID_y_tuong_hoi_dong_de_cuong
    JOIN NCS_LuanAnDangKyYTuong y ON y.ID_luan_an_y_tuong = h.ID_luan_an_y_tuong
    WHERE y.ID_sv = @ID_sv
    ORDER BY h.Lan_bao_ve, e.ID_hoi_dong_danh_gia_de_cuong;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_DanhGia_HoiDongKin_CheckDanhGia
    @ID_sv int
AS
BEGIN
    SELECT CASE WHEN EXISTS (
        SELECT e.ID_hoi_dong_danh_gia_de_cuong FROM NCS_BaoVeDeCuong_DanhGia_HoiDongKin e
        JOIN NCS_BaoVeDeCuong_HoiDongKin h ON h.ID_y_tuong_hoi_dong_de_cuong = e.ID_y_tuong_hoi_dong_de_cuong
        JOIN NCS_LuanAnDangKyYTuong y ON y.ID_luan_an_y_tuong = h.ID_luan_an_y_tuong
        WHERE y.ID_sv = @ID_sv
    ) THEN 1 ELSE 0 END;
END
GO
