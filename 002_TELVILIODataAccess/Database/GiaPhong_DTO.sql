-- Procedures called by GiaPhong_DTO.vb: DanhSachSinhVien_KTX_DataAccess (placing students in the
-- dormitory) and GiaPhong_DAL (room prices per month, monthly electricity and water readings).

-- Students of the given classes (ID_lops: class ids separated by commas), each with whether the
-- dormitory has approved a place for them.
CREATE PROCEDURE STU_DanhSachSinhVien_KTX
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    SELECT sv.ID_sv, sv.Ma_sv, sv.Ho_ten, sv.ID_lop, l.Ten_lop,
        CASE WHEN EXISTS (SELECT 1 FROM KTX_XetDuyetSinhVien x WHERE x.ID_sv = sv.ID_sv) THEN 1 ELSE 0 END AS Xet_duyet
    FROM STU_HoSoSinhVien sv
    LEFT JOIN STU_Lop l ON l.ID_lop = sv.ID_lop
    WHERE CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', sv.ID_lop, ',%')
    ORDER BY l.Ten_lop, sv.Ma_sv;
END
GO

-- Approves the student's place; 1 when approved now, 0 when it already was.
CREATE PROCEDURE STU_KTX_Xet_duyet
    @ID_sv int
AS
BEGIN
    INSERT INTO KTX_XetDuyetSinhVien (ID_sv, Ngay_xet_duyet)
    SELECT @ID_sv, GETDATE()
    WHERE NOT EXISTS (SELECT 1 FROM KTX_XetDuyetSinhVien WHERE ID_sv = @ID_sv);
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_KTX_Huy_duyet
    @ID_sv int
AS
BEGIN
    DELETE FROM KTX_XetDuyetSinhVien WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_KTX_LoadSinhVienDuocXetDuyet
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    SELECT sv.ID_sv, sv.Ma_sv, sv.Ho_ten, sv.ID_lop, l.Ten_lop, x.Ngay_xet_duyet
    FROM STU_HoSoSinhVien sv
    JOIN KTX_XetDuyetSinhVien x ON x.ID_sv = sv.ID_sv
    LEFT JOIN STU_Lop l ON l.ID_lop = sv.ID_lop
    WHERE CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', sv.ID_lop, ',%')
    ORDER BY l.Ten_lop, sv.Ma_sv;
END
GO

-- Places the student in the room for the term; the new ID_ds, or 0 when the student already has a
-- room in that term.
CREATE PROCEDURE STU_KTX_Insert_DanhSachSinhVienKTX
    @ID_phong_ktx int,
    @ID_sv int,
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int
AS
BEGIN
    INSERT INTO KTX_DanhSachSinhVien (ID_sv, ID_phong_ktx, Nam_hoc, Hoc_ky, Dang_o_KTX)
    SELECT @ID_sv, @ID_phong_ktx, @Nam_hoc, @Hoc_ky, 0
    WHERE NOT EXISTS (SELECT 1 FROM KTX_DanhSachSinhVien
                      WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky);
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_KTX_Load_DanhSachSinhVienKTX
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int
AS
BEGIN
    SELECT d.ID_ds, d.ID_sv, sv.Ma_sv, sv.Ho_ten, l.Ten_lop, d.ID_phong_ktx, p.So_phong_ktx, d.Nam_hoc, d.Hoc_ky,
        d.Ngay_nhap_phong, d.Ghi_chu_nhap_phong, d.Ngay_tra_phong, d.Ghi_chu_tra_phong, d.Dang_o_KTX
    FROM KTX_DanhSachSinhVien d
    JOIN STU_HoSoSinhVien sv ON sv.ID_sv = d.ID_sv
    LEFT JOIN STU_Lop l ON l.ID_lop = sv.ID_lop
    LEFT JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = d.ID_phong_ktx
    WHERE d.Nam_hoc = @Nam_hoc AND d.Hoc_ky = @Hoc_ky
    ORDER BY p.So_phong_ktx, sv.Ma_sv;
END
GO

-- Check-in of a student placed for the term; 0 when there is no such placement.
CREATE PROCEDURE STU_KTX_NhapPhong_SV
    @ID_sv int,
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int,
    @Ngay_nhap_phong datetime,
    @Ghi_chu_nhap_phong nvarchar(500) = NULL
AS
BEGIN
    UPDATE KTX_DanhSachSinhVien
    SET Ngay_nhap_phong = @Ngay_nhap_phong, Ghi_chu_nhap_phong = @Ghi_chu_nhap_phong, Dang_o_KTX = 1
    WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky;
    SELECT @@ROWCOUNT;
END
GO

-- Check-out; only a student who has checked in can check out.
CREATE PROCEDURE STU_KTX_TraPhong_SV
    @ID_sv int,
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int,
    @Ngay_tra_phong datetime,
    @Ghi_chu_tra_phong nvarchar(500) = NULL
AS
BEGIN
    UPDATE KTX_DanhSachSinhVien
    SET Ngay_tra_phong = @Ngay_tra_phong, Ghi_chu_tra_phong = @Ghi_chu_tra_phong, Dang_o_KTX = 0
    WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky AND Ngay_nhap_phong IS NOT NULL;
    SELECT @@ROWCOUNT;
END
GO

-- Undoes a check-in that has not been followed by a check-out.
CREATE PROCEDURE STU_KTX_HuyNhapPhong_SV
    @ID_sv int,
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int
AS
BEGIN
    UPDATE KTX_DanhSachSinhVien
    SET Ngay_nhap_phong = NULL, Ghi_chu_nhap_phong = NULL, Dang_o_KTX = 0
    WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky
        AND Ngay_nhap_phong IS NOT NULL AND Ngay_tra_phong IS NULL;
    SELECT @@ROWCOUNT;
END
GO

-- Undoes a check-out: the student lives in the room again.
CREATE PROCEDURE STU_KTX_HuyTraPhong_SV
    @ID_sv int,
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int
AS
BEGIN
    UPDATE KTX_DanhSachSinhVien
    SET Ngay_tra_phong = NULL, Ghi_chu_tra_phong = NULL, Dang_o_KTX = 1
    WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky AND Ngay_tra_phong IS NOT NULL;
    SELECT @@ROWCOUNT;
END
GO

-- Moves the student from the old room to the new one for the term; 0 when the student is not in
-- the old room.
CREATE PROCEDURE STU_KTX_ChuyenPhong_SV
    @ID_sv int,
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int,
    @ID_phong_cu int,
    @ID_phong_moi int
AS
BEGIN
    UPDATE KTX_DanhSachSinhVien
    SET ID_phong_ktx = @ID_phong_moi
    WHERE ID_sv = @ID_sv AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky AND ID_phong_ktx = @ID_phong_cu;
    SELECT @@ROWCOUNT;
END
GO

-- Every room with its price of the month (ID_Gia NULL: none yet). A price stored without a school
-- year (the SqlClient call sends none) holds for every school year.
CREATE PROCEDURE sp_GiaPhong_List
    @Thang int,
    @Nam_Hoc nvarchar(20) = NULL
AS
BEGIN
    SELECT p.ID_phong_ktx, p.So_phong_ktx, g.ID_Gia, g.Thang, g.Nam_hoc, g.Gia_phong, g.TienPhong_MienGiam,
        g.So_Khoi_Nuoc_MienGiam, g.So_Dien_MienGiam, g.Ghi_Chu
    FROM KTX_PhongKyTucXa p
    LEFT JOIN KTX_GiaPhong g ON g.ID_phong_ktx = p.ID_phong_ktx AND g.Thang = @Thang
        AND (g.Nam_hoc IS NULL OR g.Nam_hoc = @Nam_Hoc)
    ORDER BY p.So_phong_ktx;
END
GO

-- A room's price for a month: the new ID_Gia, or 0 when that room already has a price for that
-- month and school year. The SqlClient call sends no school year and no exemptions.
CREATE PROCEDURE STU_GiaPhong_KTX_INS
    @ID_phong_ktx int,
    @Thang int,
    @Nam_hoc nvarchar(20) = NULL,
    @Gia_phong int,
    @TienPhong_MienGiam int = NULL,
    @So_Khoi_Nuoc_MienGiam int = NULL,
    @So_Dien_MienGiam int = NULL,
    @Ghi_Chu nvarchar(500) = NULL
AS
BEGIN
    INSERT INTO KTX_GiaPhong (ID_phong_ktx, Thang, Nam_hoc, Gia_phong, TienPhong_MienGiam, So_Khoi_Nuoc_MienGiam, So_Dien_MienGiam, Ghi_Chu)
    SELECT @ID_phong_ktx, @Thang, @Nam_hoc, @Gia_phong, ISNULL(@TienPhong_MienGiam, 0), ISNULL(@So_Khoi_Nuoc_MienGiam, 0),
        ISNULL(@So_Dien_MienGiam, 0), @Ghi_Chu
    WHERE NOT EXISTS (SELECT 1 FROM KTX_GiaPhong
                      WHERE ID_phong_ktx = @ID_phong_ktx AND Thang = @Thang AND ISNULL(Nam_hoc, '') = ISNULL(@Nam_hoc, ''));
    SELECT SCOPE_IDENTITY();
END
GO

-- A school year or exemption that the call leaves out keeps its stored value.
CREATE PROCEDURE STU_GiaPhong_KTX_UPD
    @ID_phong_ktx int,
    @Thang int,
    @Nam_hoc nvarchar(20) = NULL,
    @Gia_phong int,
    @TienPhong_MienGiam int = NULL,
    @So_Khoi_Nuoc_MienGiam int = NULL,
    @So_Dien_MienGiam int = NULL,
    @Ghi_Chu nvarchar(500) = NULL,
    @ID_Gia int
AS
BEGIN
    UPDATE KTX_GiaPhong
    SET ID_phong_ktx = @ID_phong_ktx, Thang = @Thang, Nam_hoc = ISNULL(@Nam_hoc, Nam_hoc), Gia_phong = @Gia_phong,
        TienPhong_MienGiam = ISNULL(@TienPhong_MienGiam, TienPhong_MienGiam),
        So_Khoi_Nuoc_MienGiam = ISNULL(@So_Khoi_Nuoc_MienGiam, So_Khoi_Nuoc_MienGiam),
        So_Dien_MienGiam = ISNULL(@So_Dien_MienGiam, So_Dien_MienGiam), Ghi_Chu = @Ghi_Chu
    WHERE ID_Gia = @ID_Gia;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_GiaPhong_KTX_DEL
    @ID_Gia int
AS
BEGIN
    DELETE FROM KTX_GiaPhong WHERE ID_Gia = @ID_Gia;
    SELECT @@ROWCOUNT;
END
GO

-- A room's readings for a month: the new ID_dien_nuoc, or 0 when the room already has readings
-- for that month, term and school year.
CREATE PROCEDURE STU_SoDienNuoc_KTX_INS
    @ID_phong_ktx int,
    @Thang int,
    @Ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @Chi_so_dien int,
    @Chi_so_nuoc int
AS
BEGIN
    INSERT INTO KTX_SoDienNuoc (ID_phong_ktx, Thang, Ky, Nam_hoc, Chi_so_dien, Chi_so_nuoc)
    SELECT @ID_phong_ktx, @Thang, @Ky, @Nam_hoc, @Chi_so_dien, @Chi_so_nuoc
    WHERE NOT EXISTS (SELECT 1 FROM KTX_SoDienNuoc
                      WHERE ID_phong_ktx = @ID_phong_ktx AND Thang = @Thang AND Ky = @Ky AND Nam_hoc = @Nam_hoc);
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_SoDienNuoc_KTX_UPD
    @ID_phong_ktx int,
    @Thang int,
    @Ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @Chi_so_dien int,
    @Chi_so_nuoc int,
    @ID_Dien_Nuoc int
AS
BEGIN
    UPDATE KTX_SoDienNuoc
    SET ID_phong_ktx = @ID_phong_ktx, Thang = @Thang, Ky = @Ky, Nam_hoc = @Nam_hoc,
        Chi_so_dien = @Chi_so_dien, Chi_so_nuoc = @Chi_so_nuoc
    WHERE ID_dien_nuoc = @ID_Dien_Nuoc;
    SELECT @@ROWCOUNT;
END
GO

-- How many classrooms of that number there are on the same campus, building and floor.
CREATE PROCEDURE PLAN_PhongHoc_CheckExist_Ten
    @ID_co_so int,
    @ID_nha int,
    @ID_tang int,
    @So_phong nvarchar(20) = NULL
AS
BEGIN
    SELECT COUNT(*) AS So_luong
    FROM PLAN_PhongHoc
    WHERE ID_co_so = @ID_co_so AND ID_nha = @ID_nha AND ID_tang = @ID_tang AND So_phong = @So_phong;
END
GO
