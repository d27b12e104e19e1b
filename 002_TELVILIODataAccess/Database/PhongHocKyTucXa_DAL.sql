-- Procedures called by PhongHocKyTucXa_DAL: dormitory rooms, their residents, prices, meter readings
-- and the electricity/water report.

CREATE PROCEDURE STU_PhongKyTucXa_Load_List
AS
BEGIN
    SELECT ID_phong_ktx, ID_co_so, ID_nha_ktx, ID_tang, So_phong_ktx, Suc_chua, Thiet_bi, ID_gioi_tinh
    FROM KTX_PhongKyTucXa
    ORDER BY ID_co_so, ID_nha_ktx, ID_tang, So_phong_ktx;
END
GO

-- Residents of one term with what they have paid on the dormitory's other-fee receipts of that
-- term (cancelled receipts left out).
CREATE PROCEDURE STU_DanhSachSinhVienKTX_NopTien_Load
    @Nam_Hoc nvarchar(20) = NULL,
    @Hoc_ky int
AS
BEGIN
    SELECT d.ID_ds, d.ID_sv, sv.Ma_sv, sv.Ho_ten, d.ID_phong_ktx, p.So_phong_ktx, d.Nam_hoc, d.Hoc_ky,
        ISNULL((SELECT SUM(b.So_tien) FROM KTX_BienLaiThuKhac b
                WHERE b.ID_sv = d.ID_sv AND b.Nam_hoc = d.Nam_hoc AND b.Hoc_ky = d.Hoc_ky AND b.Huy_phieu = 0), 0) AS So_tien_da_nop
    FROM KTX_DanhSachSinhVien d
    JOIN STU_HoSoSinhVien sv ON sv.ID_sv = d.ID_sv
    JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = d.ID_phong_ktx
    WHERE d.Nam_hoc = @Nam_Hoc AND d.Hoc_ky = @Hoc_ky
    ORDER BY p.So_phong_ktx, sv.Ma_sv;
END
GO

-- Residents of a school year, filtered by campus, building, floor and room number (0 or an empty
-- room number means any) and by whether they are living in the dormitory now.
CREATE PROCEDURE STU_DanhSachSinhVienKTX_Load_List
    @ID_co_so int = 0,
    @ID_nha_ktx int = 0,
    @ID_tang int = 0,
    @So_phong_ktx nvarchar(20) = NULL,
    @Nam_hoc nvarchar(20) = NULL,
    @Dang_KTX bit
AS
BEGIN
    SELECT d.ID_ds, d.ID_sv, sv.Ma_sv, sv.Ho_ten, d.ID_phong_ktx, p.So_phong_ktx, p.ID_co_so, p.ID_nha_ktx, p.ID_tang,
        d.Nam_hoc, d.Hoc_ky, d.Ngay_nhap_phong, d.Ngay_tra_phong, d.Dang_o_KTX
    FROM KTX_DanhSachSinhVien d
    JOIN STU_HoSoSinhVien sv ON sv.ID_sv = d.ID_sv
    JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = d.ID_phong_ktx
    WHERE d.Nam_hoc = @Nam_hoc AND d.Dang_o_KTX = @Dang_KTX
        AND (ISNULL(@ID_co_so, 0) = 0 OR p.ID_co_so = @ID_co_so)
        AND (ISNULL(@ID_nha_ktx, 0) = 0 OR p.ID_nha_ktx = @ID_nha_ktx)
        AND (ISNULL(@ID_tang, 0) = 0 OR p.ID_tang = @ID_tang)
        AND (ISNULL(@So_phong_ktx, '') = '' OR p.So_phong_ktx = @So_phong_ktx)
    ORDER BY p.So_phong_ktx, sv.Ma_sv, d.Hoc_ky;
END
GO

-- Rooms in the dormitory buildings that the user is given.
CREATE PROCEDURE STU_PhongKyTucXa_Load_List_User
    @UserID int
AS
BEGIN
    SELECT p.ID_phong_ktx, p.ID_co_so, p.ID_nha_ktx, p.ID_tang, p.So_phong_ktx, p.Suc_chua, p.Thiet_bi, p.ID_gioi_tinh
    FROM KTX_PhongKyTucXa p
    WHERE EXISTS (SELECT 1 FROM KTX_NguoiDung_NhaKTX u WHERE u.UserID = @UserID AND u.ID_nha_ktx = p.ID_nha_ktx)
    ORDER BY p.ID_co_so, p.ID_nha_ktx, p.ID_tang, p.So_phong_ktx;
END
GO

CREATE PROCEDURE STU_PhongKyTucXa_Insert
    @ID_co_so int,
    @ID_nha_ktx int,
    @ID_tang int,
    @So_phong_ktx nvarchar(20) = NULL,
    @Suc_chua int,
    @Thiet_bi nvarchar(500) = NULL,
    @ID_gioi_tinh int
AS
BEGIN
    INSERT INTO KTX_PhongKyTucXa (ID_co_so, ID_nha_ktx, ID_tang, So_phong_ktx, Suc_chua, Thiet_bi, ID_gioi_tinh)
    VALUES (@ID_co_so, @ID_nha_ktx, @ID_tang, @So_phong_ktx, @Suc_chua, @Thiet_bi, @ID_gioi_tinh);
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_PhongKyTucXa_Update
    @ID_co_so int,
    @ID_phong_ktx int,
    @ID_nha_ktx int,
    @ID_tang int,
    @So_phong_ktx nvarchar(20) = NULL,
    @Suc_chua int,
    @Thiet_bi nvarchar(500) = NULL,
    @ID_gioi_tinh int
AS
BEGIN
    UPDATE KTX_PhongKyTucXa
    SET ID_co_so = @ID_co_so, ID_nha_ktx = @ID_nha_ktx, ID_tang = @ID_tang, So_phong_ktx = @So_phong_ktx,
        Suc_chua = @Suc_chua, Thiet_bi = @Thiet_bi, ID_gioi_tinh = @ID_gioi_tinh
    WHERE ID_phong_ktx = @ID_phong_ktx;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_PhongKyTucXa_Delete
    @ID_phong_ktx int
AS
BEGIN
    DELETE FROM KTX_PhongKyTucXa WHERE ID_phong_ktx = @ID_phong_ktx;
    SELECT @@ROWCOUNT;
END
GO

-- How many rooms of that number there are on the same campus, building and floor.
CREATE PROCEDURE STU_PhongKyTucXa_CheckExist_Ten
    @ID_co_so int,
    @ID_nha_ktx int,
    @ID_tang int,
    @So_phong_ktx nvarchar(20) = NULL
AS
BEGIN
    SELECT COUNT(*) AS So_luong
    FROM KTX_PhongKyTucXa
    WHERE ID_co_so = @ID_co_so AND ID_nha_ktx = @ID_nha_ktx AND ID_tang = @ID_tang AND So_phong_ktx = @So_phong_ktx;
END
GO

-- Rooms for one gender, with how many residents live in each now.
CREATE PROCEDURE STU_Load_Phong_KTX
    @ID_gioi_tinh bit
AS
BEGIN
    SELECT p.ID_phong_ktx, p.ID_co_so, p.ID_nha_ktx, p.ID_tang, p.So_phong_ktx, p.Suc_chua, p.Thiet_bi, p.ID_gioi_tinh,
        (SELECT COUNT(*) FROM KTX_DanhSachSinhVien d WHERE d.ID_phong_ktx = p.ID_phong_ktx AND d.Dang_o_KTX = 1) AS So_sinh_vien
    FROM KTX_PhongKyTucXa p
    WHERE p.ID_gioi_tinh = @ID_gioi_tinh
    ORDER BY p.ID_co_so, p.ID_nha_ktx, p.ID_tang, p.So_phong_ktx;
END
GO

-- Electricity and water used per room in one term: each month's reading less the room's reading of
-- the month before in the same school year and no later term (none found: the month counts 0).
CREATE PROCEDURE rpt_TienDienNuoc_KTX
    @Ky int,
    @Nam_hoc nvarchar(20) = NULL
AS
BEGIN
    SELECT p.ID_phong_ktx, p.So_phong_ktx, COUNT(*) AS So_thang,
        MAX(s.Chi_so_dien) AS Chi_so_dien_cuoi, MAX(s.Chi_so_nuoc) AS Chi_so_nuoc_cuoi,
        SUM(s.Chi_so_dien - ISNULL(t.Chi_so_dien, s.Chi_so_dien)) AS So_dien,
        SUM(s.Chi_so_nuoc - ISNULL(t.Chi_so_nuoc, s.Chi_so_nuoc)) AS So_nuoc
    FROM KTX_SoDienNuoc s
    JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = s.ID_phong_ktx
    LEFT JOIN KTX_SoDienNuoc t ON t.ID_phong_ktx = s.ID_phong_ktx AND t.Nam_hoc = s.Nam_hoc AND t.Ky <= s.Ky
        AND t.Thang = CASE WHEN s.Thang = 1 THEN 12 ELSE s.Thang - 1 END
    WHERE s.Ky = @Ky AND s.Nam_hoc = @Nam_hoc
    GROUP BY p.ID_phong_ktx, p.So_phong_ktx
    ORDER BY p.So_phong_ktx;
END
GO

CREATE PROCEDURE STU_GiaPhong_KTX_Load
AS
BEGIN
    SELECT g.ID_Gia, g.ID_phong_ktx, p.So_phong_ktx, g.Thang, g.Nam_hoc, g.Gia_phong, g.TienPhong_MienGiam,
        g.So_Khoi_Nuoc_MienGiam, g.So_Dien_MienGiam, g.Ghi_Chu
    FROM KTX_GiaPhong g
    JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = g.ID_phong_ktx
    ORDER BY g.Nam_hoc, g.Thang, p.So_phong_ktx;
END
GO

-- Every room with its readings of the month, term and school year (ID_dien_nuoc NULL: none yet).
CREATE PROCEDURE STU_SoDienNuoc_KTX_Load
    @Thang int,
    @Ky int,
    @Nam_hoc nvarchar(20) = NULL
AS
BEGIN
    SELECT p.ID_phong_ktx, p.So_phong_ktx, s.ID_dien_nuoc, s.Thang, s.Ky, s.Nam_hoc, s.Chi_so_dien, s.Chi_so_nuoc
    FROM KTX_PhongKyTucXa p
    LEFT JOIN KTX_SoDienNuoc s ON s.ID_phong_ktx = p.ID_phong_ktx AND s.Thang = @Thang AND s.Ky = @Ky AND s.Nam_hoc = @Nam_hoc
    ORDER BY p.So_phong_ktx;
END
GO
