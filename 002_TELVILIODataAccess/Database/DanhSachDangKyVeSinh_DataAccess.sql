-- Procedures of DanhSachDangKyVeSinh_DataAccess: the students signed up for a dormitory cleaning
-- round (KTX_DanhSachDangKyVeSinh) and whether each one's cleaning is done.

-- The sign-ups of one cleaning round, with the student and the room.
CREATE PROCEDURE STU_KTX_DanhSachDangKyVeSinh_Load
    @ID_dot_ve_sinh int
AS
BEGIN
    SELECT d.ID_dang_ky_ve_sinh, d.ID_dot_ve_sinh, v.Ten_dot_ve_sinh, d.ID_sv, sv.Ma_sv, sv.Ho_ten,
        d.ID_phong_ktx, p.So_phong_ktx, d.Ngay_dang_ky, d.isHoan_thanh, d.Ngay_hoan_thanh
    FROM KTX_DanhSachDangKyVeSinh d
    LEFT JOIN KTX_DotVeSinh v ON v.ID_dot_ve_sinh = d.ID_dot_ve_sinh
    LEFT JOIN STU_HoSoSinhVien sv ON sv.ID_sv = d.ID_sv
    LEFT JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = d.ID_phong_ktx
    WHERE d.ID_dot_ve_sinh = @ID_dot_ve_sinh
    ORDER BY p.So_phong_ktx, sv.Ma_sv;
END
GO

-- Marks the student's cleaning in the round done (keeping the first completion time) or not done;
-- 0 when the student is not signed up for that round.
CREATE PROCEDURE STU_KTX_DanhSachDangKyVeSinh_Update
    @ID_dot_ve_sinh int,
    @ID_sv int = NULL,
    @isHoan_thanh bit
AS
BEGIN
    UPDATE KTX_DanhSachDangKyVeSinh
    SET isHoan_thanh = @isHoan_thanh,
        Ngay_hoan_thanh = CASE WHEN @isHoan_thanh = 1 THEN ISNULL(Ngay_hoan_thanh, GETDATE()) ELSE NULL END
    WHERE ID_dot_ve_sinh = @ID_dot_ve_sinh AND ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
