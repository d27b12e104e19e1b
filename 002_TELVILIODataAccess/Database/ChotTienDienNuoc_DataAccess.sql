-- Procedures of ChotTienDienNuoc_DataAccess: closing a calendar month's electricity and water
-- charges per room (KTX_ChotTienDienNuoc). The month is that of the closing date. A month's meter
-- readings (KTX_SoDienNuoc) are filed under its school year, which starts in September: month 9 of
-- 2025 to month 8 of 2026 is '2025-2026'.

-- Whether the month of the closing date can be closed: 0 not closed yet, 1 closed (closing again
-- computes it anew), 2 closed and locked (it cannot be closed again until unlocked).
CREATE PROCEDURE STU_KTX_TienDienNuoc_CheckThoiGian
    @Ngay_chot datetime
AS
BEGIN
    SELECT CASE
        WHEN EXISTS (SELECT 1 FROM KTX_ChotTienDienNuoc
                     WHERE Thang = MONTH(@Ngay_chot) AND Nam = YEAR(@Ngay_chot) AND isLock = 1) THEN 2
        WHEN EXISTS (SELECT 1 FROM KTX_ChotTienDienNuoc
                     WHERE Thang = MONTH(@Ngay_chot) AND Nam = YEAR(@Ngay_chot)) THEN 1
        ELSE 0 END;
END
GO

-- Computes and closes the month for every room with a reading in it: use is the reading less the
-- room's reading of the month before (none: no use), the month's free amounts of the room's price
-- (KTX_GiaPhong) are not charged, the rest is charged at the unit prices in force on the closing
-- date. An unlocked closing of the month is replaced; a locked month stays. The number of rooms
-- closed (0: locked, or no readings).
CREATE PROCEDURE STU_KTX_TienDienNuoc_TinhTienDienNuoc
    @Ngay_chot datetime
AS
BEGIN
    DELETE FROM KTX_ChotTienDienNuoc
    WHERE Thang = MONTH(@Ngay_chot) AND Nam = YEAR(@Ngay_chot) AND isLock = 0;
    INSERT INTO KTX_ChotTienDienNuoc (ID_phong_ktx, Thang, Nam, Ngay_chot, Chi_so_dien_dau, Chi_so_dien_cuoi, So_dien, Tien_dien,
        Chi_so_nuoc_dau, Chi_so_nuoc_cuoi, So_nuoc, Tien_nuoc, isLock)
    SELECT r.ID_phong_ktx, r.Thang, r.Nam, @Ngay_chot,
        r.Dien_dau, r.Dien_cuoi, r.Dien_cuoi - r.Dien_dau,
        CASE WHEN r.Dien_cuoi - r.Dien_dau > r.Dien_mien_giam THEN (r.Dien_cuoi - r.Dien_dau - r.Dien_mien_giam) * r.Gia_dien ELSE 0 END,
        r.Nuoc_dau, r.Nuoc_cuoi, r.Nuoc_cuoi - r.Nuoc_dau,
        CASE WHEN r.Nuoc_cuoi - r.Nuoc_dau > r.Nuoc_mien_giam THEN (r.Nuoc_cuoi - r.Nuoc_dau - r.Nuoc_mien_giam) * r.Gia_nuoc ELSE 0 END,
        0
    FROM (SELECT s.ID_phong_ktx, k.Thang, k.Nam, s.Chi_so_dien AS Dien_cuoi, s.Chi_so_nuoc AS Nuoc_cuoi,
              ISNULL((SELECT MAX(t.Chi_so_dien) FROM KTX_SoDienNuoc t WHERE t.ID_phong_ktx = s.ID_phong_ktx
                      AND t.Thang = k.Thang_truoc AND t.Nam_hoc = k.Nam_hoc_truoc), s.Chi_so_dien) AS Dien_dau,
              ISNULL((SELECT MAX(t.Chi_so_nuoc) FROM KTX_SoDienNuoc t WHERE t.ID_phong_ktx = s.ID_phong_ktx
                      AND t.Thang = k.Thang_truoc AND t.Nam_hoc = k.Nam_hoc_truoc), s.Chi_so_nuoc) AS Nuoc_dau,
              ISNULL((SELECT MAX(g.So_Dien_MienGiam) FROM KTX_GiaPhong g WHERE g.ID_phong_ktx = s.ID_phong_ktx
                      AND g.Thang = k.Thang AND (g.Nam_hoc IS NULL OR g.Nam_hoc = k.Nam_hoc)), 0) AS Dien_mien_giam,
              ISNULL((SELECT MAX(g.So_Khoi_Nuoc_MienGiam) FROM KTX_GiaPhong g WHERE g.ID_phong_ktx = s.ID_phong_ktx
                      AND g.Thang = k.Thang AND (g.Nam_hoc IS NULL OR g.Nam_hoc = k.Nam_hoc)), 0) AS Nuoc_mien_giam,
              ISNULL((SELECT MAX(u.Don_gia_dien) FROM KTX_DonGiaDienNuoc u WHERE u.Tu_ngay =
                      (SELECT MAX(v.Tu_ngay) FROM KTX_DonGiaDienNuoc v WHERE v.Tu_ngay <= @Ngay_chot)), 0) AS Gia_dien,
              ISNULL((SELECT MAX(u.Don_gia_nuoc) FROM KTX_DonGiaDienNuoc u WHERE u.Tu_ngay =
                      (SELECT MAX(v.Tu_ngay) FROM KTX_DonGiaDienNuoc v WHERE v.Tu_ngay <= @Ngay_chot)), 0) AS Gia_nuoc
          FROM KTX_SoDienNuoc s
          JOIN (SELECT MONTH(@Ngay_chot) AS Thang, YEAR(@Ngay_chot) AS Nam,
                    CASE WHEN MONTH(@Ngay_chot) >= 9 THEN CONCAT(YEAR(@Ngay_chot), '-', YEAR(@Ngay_chot) + 1)
                         ELSE CONCAT(YEAR(@Ngay_chot) - 1, '-', YEAR(@Ngay_chot)) END AS Nam_hoc,
                    CASE WHEN MONTH(@Ngay_chot) = 1 THEN 12 ELSE MONTH(@Ngay_chot) - 1 END AS Thang_truoc,
                    CASE WHEN MONTH(@Ngay_chot) > 9 THEN CONCAT(YEAR(@Ngay_chot), '-', YEAR(@Ngay_chot) + 1)
                         ELSE CONCAT(YEAR(@Ngay_chot) - 1, '-', YEAR(@Ngay_chot)) END AS Nam_hoc_truoc) k
              ON s.Thang = k.Thang AND s.Nam_hoc = k.Nam_hoc) r
    WHERE NOT EXISTS (SELECT 1 FROM KTX_ChotTienDienNuoc c WHERE c.Thang = r.Thang AND c.Nam = r.Nam);
    SELECT @@ROWCOUNT;
END
GO

-- The closed charges of one month, per room.
CREATE PROCEDURE STU_KTX_TienDienNuoc_Load
    @Thang int,
    @Nam int
AS
BEGIN
    SELECT c.ID_chot_dien_nuoc, c.ID_phong_ktx, p.So_phong_ktx, c.Thang, c.Nam, c.Ngay_chot,
        c.Chi_so_dien_dau, c.Chi_so_dien_cuoi, c.So_dien, c.Tien_dien,
        c.Chi_so_nuoc_dau, c.Chi_so_nuoc_cuoi, c.So_nuoc, c.Tien_nuoc,
        c.Tien_dien + c.Tien_nuoc AS Tong_tien, c.isLock
    FROM KTX_ChotTienDienNuoc c
    LEFT JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = c.ID_phong_ktx
    WHERE c.Thang = @Thang AND c.Nam = @Nam
    ORDER BY p.So_phong_ktx;
END
GO

-- Locks (isLock 1) or unlocks (0) the month's closed charges; the number of rooms (0: not closed).
CREATE PROCEDURE STU_KTX_TienDienNuoc_Unlock_Lock
    @Thang int,
    @Nam int,
    @isLock bit
AS
BEGIN
    UPDATE KTX_ChotTienDienNuoc SET isLock = @isLock
    WHERE Thang = @Thang AND Nam = @Nam;
    SELECT @@ROWCOUNT;
END
GO
