CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDong_Insert
    @ID_luan_an_y_tuong int,
    @Lan_bao_ve int,
    @So_quyet_dinh nvarchar(50) = NULL,
    @Ngay_quyet_dinh datetime = NULL,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ma_cb1 nvarchar(20) = NULL,
    @Ho_ten_cb1 nvarchar(100) = NULL,
    @Don_vi_cb1 nvarchar(200) = NULL,
    @SDT_cb1 nvarchar(20) = NULL,
    @Email_cb1 nvarchar(100) = NULL,
    @ID_chuc_danh_cb1 int,
    @Ngan_hang_cb1 nvarchar(100) = NULL,
    @So_tai_khoan_cb1 nvarchar(50) = NULL,
    @Ma_so_thue_cb1 nvarchar(50) = NULL,
    @Ma_cb2 nvarchar(20) = NULL,
    @Ho_ten_cb2 nvarchar(100) = NULL,
    @Don_vi_cb2 nvarchar(200) = NULL,
    @SDT_cb2 nvarchar(20) = NULL,
    @Email_cb2 nvarchar(100) = NULL,
    @ID_chuc_danh_cb2 int,
    @Ngan_hang_cb2 nvarchar(100) = NULL,
    @So_tai_khoan_cb2 nvarchar(50) = NULL,
    @Ma_so_thue_cb2 nvarchar(50) = NULL,
    @Ma_cb3 nvarchar(20) = NULL,
    @Ho_ten_cb3 nvarchar(100) = NULL,
    @Don_vi_cb3 nvarchar(200) = NULL,
    @SDT_cb3 nvarchar(20) = NULL,
    @Email_cb3 nvarchar(100) = NULL,
    @ID_chuc_danh_cb3 int,
    @Ngan_hang_cb3 nvarchar(100) = NULL,
    @So_tai_khoan_cb3 nvarchar(50) = NULL,
    @Ma_so_thue_cb3 nvarchar(50) = NULL,
    @Ma_cb4 nvarchar(20) = NULL,
    @Ho_ten_cb4 nvarchar(100) = NULL,
    @Don_vi_cb4 nvarchar(200) = NULL,
    @SDT_cb4 nvarchar(20) = NULL,
    @Email_cb4 nvarchar(100) = NULL,
    @ID_chuc_danh_cb4 int,
    @Ngan_hang_cb4 nvarchar(100) = NULL,
    @So_tai_khoan_cb4 nvarchar(50) = NULL,
    @Ma_so_thue_cb4 nvarchar(50) = NULL,
    @Ma_cb5 nvarchar(20) = NULL,
    @Ho_ten_cb5 nvarchar(100) = NULL,
    @Don_vi_cb5 nvarchar(200) = NULL,
    @SDT_cb5 nvarchar(20) = NULL,
    @Email_cb5 nvarchar(100) = NULL,
    @ID_chuc_danh_cb5 int,
    @Ngan_hang_cb5 nvarchar(100) = NULL,
    @So_tai_khoan_cb5 nvarchar(50) = NULL,
    @Ma_so_thue_cb5 nvarchar(50) = NULL
AS
BEGIN
    INSERT INTO NCS_BaoVeDeCuong_HoiDong (
        ID_luan_an_y_tuong, Lan_bao_ve, So_quyet_dinh, Ngay_quyet_dinh, File_dinh_kem, Ma_cb1,
        Ho_ten_cb1, Don_vi_cb1, SDT_cb1, Email_cb1, ID_chuc_danh_cb1, Ngan_hang_cb1,
        So_tai_khoan_cb1, Ma_so_thue_cb1, Ma_cb2, Ho_ten_cb2, Don_vi_cb2, SDT_cb2,
        Email_cb2, ID_chuc_danh_cb2, Ngan_hang_cb2, So_tai_khoan_cb2, Ma_so_thue_cb2, Ma_cb3,
        Ho_ten_cb3, Don_vi_cb3, SDT_cb3, Email_cb3, ID_chuc_danh_cb3, Ngan_hang_cb3,
        So_tai_khoan_cb3, Ma_so_thue_cb3, Ma_cb4, Ho_ten_cb4, Don_vi_cb4, SDT_cb4,
        Email_cb4, ID_chuc_danh_cb4, Ngan_hang_cb4, So_tai_khoan_cb4, Ma_so_thue_cb4, Ma_cb5,
        Ho_ten_cb5, Don_vi_cb5, SDT_cb5, Email_cb5, ID_chuc_danh_cb5, Ngan_hang_cb5,
        So_tai_khoan_cb5, Ma_so_thue_cb5
    ) VALUES (
        @ID_luan_an_y_tuong, @Lan_bao_ve, @So_quyet_dinh, @Ngay_quyet_dinh, @File_dinh_kem, @Ma_cb1,
        @Ho_ten_cb1, @Don_vi_cb1, @SDT_cb1, @Email_cb1, @ID_chuc_danh_cb1, @Ngan_hang_cb1,
        @So_tai_khoan_cb1, @Ma_so_thue_cb1, @Ma_cb2, @Ho_ten_cb2, @Don_vi_cb2, @SDT_cb2,
        @Email_cb2, @ID_chuc_danh_cb2, @Ngan_hang_cb2, @So_tai_khoan_cb2, @Ma_so_thue_cb2, @Ma_cb3,
        @Ho_ten_cb3, @Don_vi_cb3, @SDT_cb3, @Email_cb3, @ID_chuc_danh_cb3, @Ngan_hang_cb3,
        @So_tai_khoan_cb3, @Ma_so_thue_cb3, @Ma_cb4, @Ho_ten_cb4, @Don_vi_cb4, @SDT_cb4,
        @Email_cb4, @ID_chuc_danh_cb4, @Ngan_hang_cb4, @So_tai_khoan_cb4, @Ma_so_thue_cb4, @Ma_cb5,
        @Ho_ten_cb5, @Don_vi_cb5, @SDT_cb5, @Email_cb5, @ID_chuc_danh_cb5, @Ngan_hang_cb5,
        @So_tai_khoan_cb5, @Ma_so_thue_cb5
    );
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDong_Update
    @ID_y_tuong_hoi_dong_de_cuong int,
    @ID_luan_an_y_tuong int,
    @Lan_bao_ve int,
    @So_quyet_dinh nvarchar(50) = NULL,
    @Ngay_quyet_dinh datetime = NULL,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ma_cb1 nvarchar(20) = NULL,
    @Ho_ten_cb1 nvarchar(100) = NULL,
    @Don_vi_cb1 nvarchar(200) = NULL,
    @SDT_cb1 nvarchar(20) = NULL,
    @Email_cb1 nvarchar(100) = NULL,
    @ID_chuc_danh_cb1 int,
    @Ngan_hang_cb1 nvarchar(100) = NULL,
    @So_tai_khoan_cb1 nvarchar(50) = NULL,
    @Ma_so_thue_cb1 nvarchar(50) = NULL,
    @Ma_cb2 nvarchar(20) = NULL,
    @Ho_ten_cb2 nvarchar(100) = NULL,
    @Don_vi_cb2 nvarchar(200) = NULL,
    @SDT_cb2 nvarchar(20) = NULL,
    @Email_cb2 nvarchar(100) = NULL,
    @ID_chuc_danh_cb2 int,
    @Ngan_hang_cb2 nvarchar(100) = NULL,
    @So_tai_khoan_cb2 nvarchar(50) = NULL,
    @Ma_so_thue_cb2 nvarchar(50) = NULL,
    @Ma_cb3 nvarchar(20) = NULL,
    @Ho_ten_cb3 nvarchar(100) = NULL,
    @Don_vi_cb3 nvarchar(200) = NULL,
    @SDT_cb3 nvarchar(20) = NULL,
    @Email_cb3 nvarchar(100) = NULL,
    @ID_chuc_danh_cb3 int,
    @Ngan_hang_cb3 nvarchar(100) = NULL,
    @So_tai_khoan_cb3 nvarchar(50) = NULL,
    @Ma_so_thue_cb3 nvarchar(50) = NULL,
    @Ma_cb4 nvarchar(20) = NULL,
    @Ho_ten_cb4 nvarchar(100) = NULL,
    @Don_vi_cb4 nvarchar(200) = NULL,
    @SDT_cb4 nvarchar(20) = NULL,
    @Email_cb4 nvarchar(100) = NULL,
    @ID_chuc_danh_cb4 int,
    @Ngan_hang_cb4 nvarchar(100) = NULL,
    @So_tai_khoan_cb4 nvarchar(50) = NULL,
    @Ma_so_thue_cb4 nvarchar(50) = NULL,
    @Ma_cb5 nvarchar(20) = NULL,
    @Ho_ten_cb5 nvarchar(100) = NULL,
    @Don_vi_cb5 nvarchar(200) = NULL,
    @SDT_cb5 nvarchar(20) = NULL,
    @Email_cb5 nvarchar(100) = NULL,
    @ID_chuc_danh_cb5 int,
    @Ngan_hang_cb5 nvarchar(100) = NULL,
    @So_tai_khoan_cb5 nvarchar(50) = NULL,
    @Ma_so_thue_cb5 nvarchar(50) = NULL
AS
BEGIN
    UPDATE NCS_BaoVeDeCuong_HoiDong SET
        ID_luan_an_y_tuong = @ID_luan_an_y_tuong, Lan_bao_ve = @Lan_bao_ve, So_quyet_dinh = @So_quyet_dinh, Ngay_quyet_dinh = @Ngay_quyet_dinh,
        File_dinh_kem = @File_dinh_kem, Ma_cb1 = @Ma_cb1, Ho_ten_cb1 = @Ho_ten_cb1, Don_vi_cb1 = @Don_vi_cb1,
        SDT_cb1 = @SDT_cb1, Email_cb1 = @Email_cb1, ID_chuc_danh_cb1 = @ID_chuc_danh_cb1, Ngan_hang_cb1 = @Ngan_hang_cb1,
        So_tai_khoan_cb1 = @So_tai_khoan_cb1, Ma_so_thue_cb1 = @Ma_so_thue_cb1, Ma_cb2 = @Ma_cb2, Ho_ten_cb2 = @Ho_ten_cb2,
        Don_vi_cb2 = @Don_vi_cb2, SDT_cb2 = @SDT_cb2, Email_cb2 = @Email_cb2, ID_chuc_danh_cb2 = @ID_chuc_danh_cb2,
        Ngan_hang_cb2 = @Ngan_hang_cb2, So_tai_khoan_cb2 = @So_tai_khoan_cb2, Ma_so_thue_cb2 = @Ma_so_thue_cb2, Ma_cb3 = @Ma_cb3,
        Ho_ten_cb3 = @Ho_ten_cb3, Don_vi_cb3 = @Don_vi_cb3, SDT_cb3 = @SDT_cb3, Email_cb3 = @Email_cb3,
        ID_chuc_danh_cb3 = @ID_chuc_danh_cb3, Ngan_hang_cb3 = @Ngan_hang_cb3, So_tai_khoan_cb3 = @So_tai_khoan_cb3, Ma_so_thue_cb3 = @Ma_so_thue_cb3,
        Ma_cb4 = @Ma_cb4, Ho_ten_cb4 = @Ho_ten_cb4, Don_vi_cb4 = @Don_vi_cb4, SDT_cb4 = @SDT_cb4,
        Email_cb4 = @Email_cb4, ID_chuc_danh_cb4 = @ID_chuc_danh_cb4, Ngan_hang_cb4 = @Ngan_hang_cb4, So_tai_khoan_cb4 = @So_tai_khoan_cb4,
        Ma_so_thue_cb4 = @Ma_so_thue_cb4, Ma_cb5 = @Ma_cb5, Ho_ten_cb5 = @Ho_ten_cb5, Don_vi_cb5 = @Don_vi_cb5,
        SDT_cb5 = @SDT_cb5, Email_cb5 = @Email_cb5, ID_chuc_danh_cb5 = @ID_chuc_danh_cb5, Ngan_hang_cb5 = @Ngan_hang_cb5,
        So_tai_khoan_cb5 = @So_tai_khoan_cb5, Ma_so_thue_cb5 = @Ma_so_thue_cb5
    WHERE ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDong_Delete
    @ID_y_tuong_hoi_dong_de_cuong int
AS
BEGIN
    DELETE FROM NCS_BaoVeDeCuong_DanhGia WHERE ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong;
    DELETE FROM NCS_BaoVeDeCuong_HoiDong WHERE ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDong_Load
    @ID_y_tuong_hoi_dong_de_cuong int
AS
BEGIN
    SELECT h.*, y.ID_sv, y.Ten_luan_an_VN
    FROM NCS_BaoVeDeCuong_HoiDong h
    LEFT JOIN NCS_LuanAnDangKyYTuong y ON y.ID_luan_an_y_tuong = h.ID_luan_an_y_tuong
    WHERE h.ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDong_Load_TheoSinhVien
    @ID_sv int
AS
BEGIN
    SELECT h.*, y.ID_sv, y.Ten_luan_an_VN, sv.Ma_sv, sv.Ho_ten
    FROM NCS_BaoVeDeCuong_HoiDong h
    JOIN NCS_LuanAnDangKyYTuong y ON y.ID_luan_an_y_tuong = h.ID_luan_an_y_tuong
    LEFT JOIN STU_HoSoSinhVien sv ON sv.ID_sv = y.ID_sv
    WHERE y.ID_sv = @ID_sv
    ORDER BY h.Lan_bao_ve, h.ID_y_tuong_hoi_dong_de_cuong;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDongKin_Insert
    @ID_luan_an_y_tuong int,
    @Lan_bao_ve int,
    @So_quyet_dinh nvarchar(50) = NULL,
    @Ngay_quyet_dinh datetime = NULL,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ma_cb1 nvarchar(20) = NULL,
    @ID_chuc_danh_cb1 int,
    @Ma_cb2 nvarchar(20) = NULL,
    @ID_chuc_danh_cb2 int,
    @Ma_cb3 nvarchar(20) = NULL,
    @ID_chuc_danh_cb3 int,
    @Ma_cb4 nvarchar(20) = NULL,
    @ID_chuc_danh_cb4 int,
    @Ma_cb5 nvarchar(20) = NULL,
    @ID_chuc_danh_cb5 int
AS
BEGIN
    INSERT INTO NCS_BaoVeDeCuong_HoiDongKin (
        ID_luan_an_y_tuong, Lan_bao_ve, So_quyet_dinh, Ngay_quyet_dinh, File_dinh_kem, Ma_cb1,
        ID_chuc_danh_cb1, Ma_cb2, ID_chuc_danh_cb2, Ma_cb3, ID_chuc_danh_cb3, Ma_cb4,
        ID_chuc_danh_cb4, Ma_cb5, ID_chuc_danh_cb5
    ) VALUES (
        @ID_luan_an_y_tuong, @Lan_bao_ve, @So_quyet_dinh, @Ngay_quyet_dinh, @File_dinh_kem, @Ma_cb1,
        @ID_chuc_danh_cb1, @Ma_cb2, @ID_chuc_danh_cb2, @Ma_cb3, @ID_chuc_danh_cb3, @Ma_cb4,
        @ID_chuc_danh_cb4, @Ma_cb5, @ID_chuc_danh_cb5
    );
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDongKin_Update
    @ID_y_tuong_hoi_dong_de_cuong int,
    @ID_luan_an_y_tuong int,
    @Lan_bao_ve int,
    @So_quyet_dinh nvarchar(50) = NULL,
    @Ngay_quyet_dinh datetime = NULL,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ma_cb1 nvarchar(20) = NULL,
    @ID_chuc_danh_cb1 int,
    @Ma_cb2 nvarchar(20) = NULL,
    @ID_chuc_danh_cb2 int,
    @Ma_cb3 nvarchar(20) = NULL,
    @ID_chuc_danh_cb3 int,
    @Ma_cb4 nvarchar(20) = NULL,
    @ID_chuc_danh_cb4 int,
    @Ma_cb5 nvarchar(20) = NULL,
    @ID_chuc_danh_cb5 int
AS
BEGIN
    UPDATE NCS_BaoVeDeCuong_HoiDongKin SET
        ID_luan_an_y_tuong = @ID_luan_an_y_tuong, Lan_bao_ve = @Lan_bao_ve, So_quyet_dinh = @So_quyet_dinh, Ngay_quyet_dinh = @Ngay_quyet_dinh,
        File_dinh_kem = @File_dinh_kem, Ma_cb1 = @Ma_cb1, ID_chuc_danh_cb1 = @ID_chuc_danh_cb1, Ma_cb2 = @Ma_cb2,
        ID_chuc_danh_cb2 = @ID_chuc_danh_cb2, Ma_cb3 = @Ma_cb3, ID_chuc_danh_cb3 = @ID_chuc_danh_cb3, Ma_cb4 = @Ma_cb4,
        ID_chuc_danh_cb4 = @ID_chuc_danh_cb4, Ma_cb5 = @Ma_cb5, ID_chuc_danh_cb5 = @ID_chuc_danh_cb5
    WHERE ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDongKin_Load_TheoSinhVien
    @ID_sv int
AS
BEGIN
    SELECT h.*, cb1.Ho_ten AS Ho_ten_cb1, cb2.Ho_ten AS Ho_ten_cb2, cb3.Ho_ten AS Ho_ten_cb3,
        cb4.Ho_ten AS Ho_ten_cb4, cb5.Ho_ten AS Ho_ten_cb5, y.ID_sv, y.Ten_luan_an_VN, sv.Ma_sv, sv.Ho_ten
    FROM NCS_BaoVeDeCuong_HoiDongKin h
    JOIN NCS_LuanAnDangKyYTuong y ON y.ID_luan_an_y_tuong = h.ID_luan_an_y_tuong
    LEFT JOIN STU_HoSoSinhVien sv ON sv.ID_sv = y.ID_sv
    LEFT JOIN PLAN_CanBo cb1 ON cb1.Ma_cb = h.Ma_cb1
    LEFT JOIN PLAN_CanBo cb2 ON cb2.Ma_cb = h.Ma_cb2
    LEFT JOIN PLAN_CanBo cb3 ON cb3.Ma_cb = h.Ma_cb3
    LEFT JOIN PLAN_CanBo cb4 ON cb4.Ma_cb = h.Ma_cb4
    LEFT JOIN PLAN_CanBo cb5 ON cb5.Ma_cb = h.Ma_cb5
    WHERE y.ID_sv = @ID_sv
    ORDER BY h.Lan_bao_ve, h.ID_y_tuong_hoi_dong_de_cuong;
END
GO
CREATE PROCEDURE NCS_BaoVeDeCuong_HoiDongKin_Delete
    @ID_y_tuong_hoi_dong_de_cuong int
AS
BEGIN
    DELETE FROM NCS_BaoVeDeCuong_DanhGia_HoiDongKin WHERE ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong;
    DELETE FROM NCS_BaoVeDeCuong_HoiDongKin WHERE ID_y_tuong_hoi_dong_de_cuong = @ID_y_tuong_hoi_dong_de_cuong;
    SELECT @@ROWCOUNT;
END
GO
