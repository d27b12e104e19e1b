-- Procedures of ChotTienPhong_DataAccess: closing a term's room charges per resident
-- (KTX_ChotTienPhong). ID_svs limits a call to some students: their ids separated by commas;
-- empty or none means every resident of the term.

-- The closed room charges of one term, with the student and the room.
CREATE PROCEDURE STU_KTX_TienPhong_Load
    @Hoc_ky_chot int,
    @Nam_hoc_chot nvarchar(20) = NULL
AS
BEGIN
    SELECT c.ID_chot_tien_phong, c.ID_sv, sv.Ma_sv, sv.Ho_ten, c.ID_phong_ktx, p.So_phong_ktx, c.Hoc_ky_chot, c.Nam_hoc_chot,
        c.Tu_ngay_thu, c.Den_ngay, c.Ngay_chot, c.So_thang, c.So_tien, c.isLock
    FROM KTX_ChotTienPhong c
    LEFT JOIN STU_HoSoSinhVien sv ON sv.ID_sv = c.ID_sv
    LEFT JOIN KTX_PhongKyTucXa p ON p.ID_phong_ktx = c.ID_phong_ktx
    WHERE c.Hoc_ky_chot = @Hoc_ky_chot AND c.Nam_hoc_chot = @Nam_hoc_chot
    ORDER BY p.So_phong_ktx, sv.Ma_sv;
END
GO

-- Whether the term can be closed for these students: 0 none closed yet, 1 some closed (closing
-- again computes them anew), 2 some closed and locked (those stay as they are until unlocked).
CREATE PROCEDURE STU_KTX_TienPhong_CheckThoiGian
    @Hoc_ky_chot int,
    @Nam_hoc_chot nvarchar(20) = NULL,
    @ID_svs nvarchar(max) = NULL
AS
BEGIN
    SELECT CASE
        WHEN EXISTS (SELECT 1 FROM KTX_ChotTienPhong
                     WHERE Hoc_ky_chot = @Hoc_ky_chot AND Nam_hoc_chot = @Nam_hoc_chot AND isLock = 1
                         AND (ISNULL(@ID_svs, '') = '' OR CONCAT(',', @ID_svs, ',') LIKE CONCAT('%,', ID_sv, ',%'))) THEN 2
        WHEN EXISTS (SELECT 1 FROM KTX_ChotTienPhong
                     WHERE Hoc_ky_chot = @Hoc_ky_chot AND Nam_hoc_chot = @Nam_hoc_chot
                         AND (ISNULL(@ID_svs, '') = '' OR CONCAT(',', @ID_svs, ',') LIKE CONCAT('%,', ID_sv, ',%'))) THEN 1
        ELSE 0 END;
END
GO

-- Computes and closes the term's room charges for each resident of the term (KTX_DanhSachSinhVien)
-- who has checked in: the months from Tu_ngay_thu (none, or before the check-in: the check-in
-- date) to Ngay_chot (or the earlier check-out), each charged at the room's price of that month
-- (KTX_GiaPhong, of the term's school year or of none) less its room-charge exemption; a month
-- with no price costs nothing. Unlocked closings of these students are replaced, locked ones
-- stay. The number of students closed.
CREATE PROCEDURE STU_KTX_TienPhong_TinhTienPhong
    @Tu_ngay_thu datetime = NULL,
    @Ngay_chot datetime,
    @Hoc_ky_chot int,
    @Nam_hoc_chot nvarchar(20) = NULL,
    @ID_svs nvarchar(max) = NULL
AS
BEGIN
    DELETE FROM KTX_ChotTienPhong
    WHERE Hoc_ky_chot = @Hoc_ky_chot AND Nam_hoc_chot = @Nam_hoc_chot AND isLock = 0
        AND (ISNULL(@ID_svs, '') = '' OR CONCAT(',', @ID_svs, ',') LIKE CONCAT('%,', ID_sv, ',%'));
    INSERT INTO KTX_ChotTienPhong (ID_sv, ID_phong_ktx, Hoc_ky_chot, Nam_hoc_chot, Tu_ngay_thu, Den_ngay, Ngay_chot, So_thang, So_tien, isLock)
    SELECT r.ID_sv, r.ID_phong_ktx, @Hoc_ky_chot, @Nam_hoc_chot, r.Tu_ngay, r.Den_ngay, @Ngay_chot,
        YEAR(r.Den_ngay) * 12 + MONTH(r.Den_ngay) - YEAR(r.Tu_ngay) * 12 - MONTH(r.Tu_ngay) + 1,
        ISNULL((SELECT SUM(g.Gia_phong - ISNULL(g.TienPhong_MienGiam, 0)) FROM KTX_GiaPhong g
                WHERE g.ID_phong_ktx = r.ID_phong_ktx AND (g.Nam_hoc IS NULL OR g.Nam_hoc = @Nam_hoc_chot)
                    AND (YEAR(r.Den_ngay) - CASE WHEN g.Thang > MONTH(r.Den_ngay) THEN 1 ELSE 0 END) * 12 + g.Thang
                        >= YEAR(r.Tu_ngay) * 12 + MONTH(r.Tu_ngay)), 0),
        0
    FROM (SELECT d.ID_sv, d.ID_phong_ktx,
              CASE WHEN @Tu_ngay_thu IS NULL OR d.Ngay_nhap_phong > @Tu_ngay_thu THEN d.Ngay_nhap_phong ELSE @Tu_ngay_thu END AS Tu_ngay,
              CASE WHEN d.Ngay_tra_phong < @Ngay_chot THEN d.Ngay_tra_phong ELSE @Ngay_chot END AS Den_ngay
          FROM KTX_DanhSachSinhVien d
          WHERE d.Hoc_ky = @Hoc_ky_chot AND d.Nam_hoc = @Nam_hoc_chot AND d.Ngay_nhap_phong IS NOT NULL
              AND (ISNULL(@ID_svs, '') = '' OR CONCAT(',', @ID_svs, ',') LIKE CONCAT('%,', d.ID_sv, ',%'))
              AND NOT EXISTS (SELECT 1 FROM KTX_ChotTienPhong c
                              WHERE c.ID_sv = d.ID_sv AND c.Hoc_ky_chot = @Hoc_ky_chot AND c.Nam_hoc_chot = @Nam_hoc_chot)) r
    WHERE r.Tu_ngay <= r.Den_ngay;
    SELECT @@ROWCOUNT;
END
GO

-- Locks (Lock 1) or unlocks (0) the term's closed charges of these students; the number changed.
CREATE PROCEDURE STU_KTX_TienPhong_Unlock_Lock
    @Hoc_ky_chot int,
    @Nam_hoc_chot nvarchar(20) = NULL,
    @ID_svs nvarchar(max) = NULL,
    @Lock bit
AS
BEGIN
    UPDATE KTX_ChotTienPhong SET isLock = @Lock
    WHERE Hoc_ky_chot = @Hoc_ky_chot AND Nam_hoc_chot = @Nam_hoc_chot
        AND (ISNULL(@ID_svs, '') = '' OR CONCAT(',', @ID_svs, ',') LIKE CONCAT('%,', ID_sv, ',%'));
    SELECT @@ROWCOUNT;
END
GO
