CREATE PROCEDURE STU_Hososinhvien_LoadDanhSach
    @ID_he int,
    @ID_khoa int,
    @Khoa_hoc int,
    @ID_chuyen_nganh int,
    @ID_lop int
AS
BEGIN
    -- a filter of 0 takes every value
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, l.Ten_lop, l.ID_he, l.ID_khoa, l.Khoa_hoc, l.ID_chuyen_nganh
    FROM STU_HoSoSinhVien s
    INNER JOIN STU_Lop l ON l.ID_lop = s.ID_lop
    WHERE (@ID_he = 0 OR l.ID_he = @ID_he) AND (@ID_khoa = 0 OR l.ID_khoa = @ID_khoa)
        AND (@Khoa_hoc = 0 OR l.Khoa_hoc = @Khoa_hoc) AND (@ID_chuyen_nganh = 0 OR l.ID_chuyen_nganh = @ID_chuyen_nganh)
        AND (@ID_lop = 0 OR s.ID_lop = @ID_lop)
    ORDER BY l.Ten_lop, s.Ma_sv;
END
GO
CREATE PROCEDURE Mark_MonHoc_LoadDanhSach
    @Hoc_ky int,
    @Nam_hoc nvarchar(20),
    @dsID_lops nvarchar(max) = NULL
AS
BEGIN
    -- the subjects that the students of the classes have grades in for the term
    SELECT m.ID_mon, m.Ky_hieu, m.Ten_mon, m.So_tin_chi
    FROM MARK_MonHoc m
    WHERE EXISTS (SELECT 1 FROM MARK_Diem d INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
        WHERE d.ID_mon = m.ID_mon AND d.Hoc_ky = @Hoc_ky AND d.Nam_hoc = @Nam_hoc
            AND CONCAT(',', @dsID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%'))
    ORDER BY m.Ky_hieu;
END
GO
CREATE PROCEDURE Mark_Diem_LoadDiem
    @Hoc_ky int,
    @Nam_hoc int,
    @dsID_lop nvarchar(max) = NULL
AS
BEGIN
    -- @Nam_hoc is the first year of the school year ('2024' for '2024-2025')
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, d.ID_mon, m.Ky_hieu, m.Ten_mon, m.So_tin_chi, d.Diem
    FROM MARK_Diem d
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = d.ID_sv
    INNER JOIN MARK_MonHoc m ON m.ID_mon = d.ID_mon
    WHERE d.Hoc_ky = @Hoc_ky AND d.Nam_hoc LIKE CONCAT(@Nam_hoc, '-%')
        AND CONCAT(',', @dsID_lop, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    ORDER BY s.Ma_sv, m.Ky_hieu;
END
GO
CREATE PROCEDURE STU_DiemRenLuyen_LoadDanhSach
    @Hoc_ky int,
    @Nam_hoc int,
    @dsID_lop nvarchar(max) = NULL
AS
BEGIN
    -- @Nam_hoc is the first year of the school year; the conduct score is 100 less the points
    -- of the student's violations in the term
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, 100 - ISNULL(SUM(v.Diem), 0) AS Diem_ren_luyen
    FROM STU_HoSoSinhVien s
    LEFT JOIN STU_XuLyViPham v ON v.ID_sv = s.ID_sv AND v.Hoc_ky = @Hoc_ky AND v.Nam_hoc LIKE CONCAT(@Nam_hoc, '-%')
    WHERE CONCAT(',', @dsID_lop, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    GROUP BY s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop
    ORDER BY s.Ma_sv;
END
GO
CREATE PROCEDURE STU_HocBong_DinhMuc_V1_ThemMoi_Update
    @PhanLoai int,
    @ID int,
    @ID_xl_hb int,
    @So_tien money
AS
BEGIN
    -- one amount per kind, id and scholarship grade: update it, or add it; answers the row's id
    UPDATE STU_HocBong_DinhMuc SET So_tien = @So_tien
    WHERE PhanLoai = @PhanLoai AND ID = @ID AND ID_xl_hb = @ID_xl_hb;
    INSERT INTO STU_HocBong_DinhMuc (PhanLoai, ID, ID_xl_hb, So_tien)
    SELECT @PhanLoai, @ID, @ID_xl_hb, @So_tien
    WHERE NOT EXISTS (SELECT 1 FROM STU_HocBong_DinhMuc WHERE PhanLoai = @PhanLoai AND ID = @ID AND ID_xl_hb = @ID_xl_hb);
    SELECT ID_dinh_muc FROM STU_HocBong_DinhMuc WHERE PhanLoai = @PhanLoai AND ID = @ID AND ID_xl_hb = @ID_xl_hb;
END
GO
CREATE PROCEDURE STU_DM_TienThuong_Khoa_Them_Sua
    @PhanLoai int,
    @ID int,
    @Nam_hoc nvarchar(20) = NULL,
    @Hoc_ky int,
    @ID_khoa int,
    @So_tien money
AS
BEGIN
    -- one amount per kind, id, term and faculty: update it, or add it; answers the row's id
    UPDATE STU_DM_TienThuong_Khoa SET So_tien = @So_tien
    WHERE PhanLoai = @PhanLoai AND ID = @ID AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky AND ID_khoa = @ID_khoa;
    INSERT INTO STU_DM_TienThuong_Khoa (PhanLoai, ID, Nam_hoc, Hoc_ky, ID_khoa, So_tien)
    SELECT @PhanLoai, @ID, @Nam_hoc, @Hoc_ky, @ID_khoa, @So_tien
    WHERE NOT EXISTS (SELECT 1 FROM STU_DM_TienThuong_Khoa
        WHERE PhanLoai = @PhanLoai AND ID = @ID AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky AND ID_khoa = @ID_khoa);
    SELECT ID_tien_thuong FROM STU_DM_TienThuong_Khoa
    WHERE PhanLoai = @PhanLoai AND ID = @ID AND Nam_hoc = @Nam_hoc AND Hoc_ky = @Hoc_ky AND ID_khoa = @ID_khoa;
END
GO
