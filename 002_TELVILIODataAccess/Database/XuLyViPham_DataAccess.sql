CREATE PROCEDURE STU_XuLyViPham_HienThi
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    -- without @ID_lops every record, with it the records of the students of those classes
    SELECT v.*, s.Ma_sv, s.Ho_ten, s.ID_lop, k.Noi_dung_rl
    FROM STU_XuLyViPham v
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = v.ID_sv
    LEFT JOIN STU_KhungDiemRenLuyen k ON k.ID_khung_rl = v.ID_khung_rl
    WHERE @ID_lops IS NULL OR CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    ORDER BY s.Ma_sv, v.Ngay_phat_hien;
END
GO
CREATE PROCEDURE STU_XuLyViPham_HienThi_DanhSach
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL
AS
BEGIN
    SELECT v.*, s.Ma_sv, s.Ho_ten, s.ID_lop, k.Noi_dung_rl
    FROM STU_XuLyViPham v
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = v.ID_sv
    LEFT JOIN STU_KhungDiemRenLuyen k ON k.ID_khung_rl = v.ID_khung_rl
    WHERE v.Hoc_ky = @Hoc_ky AND v.Nam_hoc = @Nam_hoc
    ORDER BY s.Ma_sv, v.Ngay_phat_hien;
END
GO
CREATE PROCEDURE STU_XuLyViPham_HienThi_SinhVien
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @ID_sv int
AS
BEGIN
    SELECT v.*, k.Noi_dung_rl
    FROM STU_XuLyViPham v
    LEFT JOIN STU_KhungDiemRenLuyen k ON k.ID_khung_rl = v.ID_khung_rl
    WHERE v.Hoc_ky = @Hoc_ky AND v.Nam_hoc = @Nam_hoc AND v.ID_sv = @ID_sv
    ORDER BY v.Ngay_phat_hien;
END
GO
CREATE PROCEDURE STU_XuLyViPham_TongHop
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    -- per student of the classes with violations in the term: how many, and the points taken off
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, COUNT(*) AS So_lan_vi_pham, SUM(v.Diem) AS Tong_diem_vi_pham
    FROM STU_XuLyViPham v
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = v.ID_sv
    WHERE v.Hoc_ky = @Hoc_ky AND v.Nam_hoc = @Nam_hoc
        AND CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    GROUP BY s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop
    ORDER BY s.Ma_sv;
END
GO
CREATE PROCEDURE STU_HoSoSinhVien_GetID_SV
    @Ma_sv nvarchar(20) = NULL
AS
BEGIN
    SELECT ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv = @Ma_sv;
END
GO
CREATE PROCEDURE STU_SinhVienRenLuyen_HienThi
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    -- conduct score of each student of the classes per term: 100 less the points of the violations
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, v.Hoc_ky, v.Nam_hoc,
        COUNT(v.ID_xu_ly) AS So_lan_vi_pham, 100 - ISNULL(SUM(v.Diem), 0) AS Diem_ren_luyen
    FROM STU_HoSoSinhVien s
    LEFT JOIN STU_XuLyViPham v ON v.ID_sv = s.ID_sv
    WHERE CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    GROUP BY s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, v.Hoc_ky, v.Nam_hoc
    ORDER BY s.Ma_sv, v.Nam_hoc, v.Hoc_ky;
END
GO
CREATE PROCEDURE STU_XuLyViPham_SinhVien
    @ID_sv int,
    @Hoc_ky int = 0,
    @Nam_hoc nvarchar(20) = NULL
AS
BEGIN
    -- term 0 and an empty year take every term; the grade follows 100 less the points taken off
    SELECT @ID_sv AS ID_sv, ISNULL(SUM(Diem), 0) AS Tong_diem_vi_pham,
        100 - ISNULL(SUM(Diem), 0) AS Diem_ren_luyen,
        CASE WHEN 100 - ISNULL(SUM(Diem), 0) >= 90 THEN N'Xuất sắc'
            WHEN 100 - ISNULL(SUM(Diem), 0) >= 80 THEN N'Tốt'
            WHEN 100 - ISNULL(SUM(Diem), 0) >= 65 THEN N'Khá'
            WHEN 100 - ISNULL(SUM(Diem), 0) >= 50 THEN N'Trung bình'
            WHEN 100 - ISNULL(SUM(Diem), 0) >= 35 THEN N'Yếu'
            ELSE N'Kém' END AS Xep_loai_rl
    FROM STU_XuLyViPham
    WHERE ID_sv = @ID_sv AND (@Hoc_ky = 0 OR Hoc_ky = @Hoc_ky)
        AND (ISNULL(@Nam_hoc, '') = '' OR Nam_hoc = @Nam_hoc);
END
GO
CREATE PROCEDURE STU_LoaiRenLuyen_HienThi
    @ID_Loai_rl int
AS
BEGIN
    -- the framework items of one conduct type, with their points
    SELECT ID_khung_rl, Noi_dung_rl, ID_loai_rl, Muc_diem1, Muc_diem2, Giam_diem, Ghi_chu
    FROM STU_KhungDiemRenLuyen
    WHERE ID_loai_rl = @ID_Loai_rl
    ORDER BY ID_khung_rl;
END
GO
CREATE PROCEDURE STU_XuLyViPham_ThemMoi
    @ID_sv int,
    @ID_khung_rl int,
    @Hinh_thuc_xl nvarchar(200) = NULL,
    @Nguoi_phat_hien nvarchar(100) = NULL,
    @Ngay_phat_hien datetime,
    @Dia_diem nvarchar(200) = NULL,
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @Diem float,
    @Mo_ta nvarchar(max) = NULL
AS
BEGIN
    INSERT INTO STU_XuLyViPham (ID_sv, ID_khung_rl, Hinh_thuc_xl, Nguoi_phat_hien, Ngay_phat_hien, Dia_diem, Hoc_ky, Nam_hoc, Diem, Mo_ta)
    VALUES (@ID_sv, @ID_khung_rl, @Hinh_thuc_xl, @Nguoi_phat_hien, @Ngay_phat_hien, @Dia_diem, @Hoc_ky, @Nam_hoc, @Diem, @Mo_ta);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE STU_XuLyViPham_CapNhat
    @ID_sv int,
    @ID_khung_rl int,
    @Hinh_thuc_xl nvarchar(200) = NULL,
    @Nguoi_phat_hien nvarchar(100) = NULL,
    @Ngay_phat_hien datetime,
    @Dia_diem nvarchar(200) = NULL,
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @Diem float,
    @Mo_ta nvarchar(max) = NULL,
    @ID_xu_ly int
AS
BEGIN
    UPDATE STU_XuLyViPham
    SET ID_sv = @ID_sv, ID_khung_rl = @ID_khung_rl, Hinh_thuc_xl = @Hinh_thuc_xl,
        Nguoi_phat_hien = @Nguoi_phat_hien, Ngay_phat_hien = @Ngay_phat_hien, Dia_diem = @Dia_diem,
        Hoc_ky = @Hoc_ky, Nam_hoc = @Nam_hoc, Diem = @Diem, Mo_ta = @Mo_ta
    WHERE ID_xu_ly = @ID_xu_ly;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_XuLyViPhamExcel_CapNhat
    @Diem float,
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @ID_sv int,
    @ID_loai_rl int
AS
BEGIN
    -- the class sends the record's ID_khung_rl as @ID_loai_rl
    UPDATE STU_XuLyViPham
    SET Diem = @Diem
    WHERE Hoc_ky = @Hoc_ky AND Nam_hoc = @Nam_hoc AND ID_sv = @ID_sv AND ID_khung_rl = @ID_loai_rl;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_XuLyViPhamExcel_Xoa
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @ID_sv int,
    @ID_loai_rl int
AS
BEGIN
    -- the class sends the record's ID_khung_rl as @ID_loai_rl
    DELETE FROM STU_XuLyViPham
    WHERE Hoc_ky = @Hoc_ky AND Nam_hoc = @Nam_hoc AND ID_sv = @ID_sv AND ID_khung_rl = @ID_loai_rl;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_XuLyViPham_Xoa
    @ID_diem_rl int
AS
BEGIN
    DELETE FROM STU_XuLyViPham WHERE ID_xu_ly = @ID_diem_rl;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_XuLyViPham_KiemTraTonTai
    @ID_xu_ly int,
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @ID_sv int,
    @ID_khung_rl int
AS
BEGIN
    -- another record (not @ID_xu_ly) of the same student, term and framework item
    SELECT ID_xu_ly
    FROM STU_XuLyViPham
    WHERE ID_xu_ly <> @ID_xu_ly AND Hoc_ky = @Hoc_ky AND Nam_hoc = @Nam_hoc
        AND ID_sv = @ID_sv AND ID_khung_rl = @ID_khung_rl;
END
GO
CREATE PROCEDURE STU_XuLyViPhamExcel_KiemTraTonTai
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @ID_sv int,
    @ID_khung_rl int
AS
BEGIN
    SELECT ID_xu_ly
    FROM STU_XuLyViPham
    WHERE Hoc_ky = @Hoc_ky AND Nam_hoc = @Nam_hoc AND ID_sv = @ID_sv AND ID_khung_rl = @ID_khung_rl;
END
GO
