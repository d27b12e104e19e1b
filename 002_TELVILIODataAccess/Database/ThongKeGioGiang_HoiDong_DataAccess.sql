-- ThongKeGioGiang_HoiDong_DataAccess: one school year's workload per staff member.
-- @Nam_hoc is a school year 'Y-(Y+1)'. A dated record belongs to it when its date falls from September of Y
-- to August of Y+1; a thesis topic (no date) belongs to the school year that starts in its Nam.
-- Each report unions the staff member's duties as rows (Ma_cb, Loai, Ngay, Nam), keeps those of the year,
-- and counts them per Ma_cb; Ho_ten comes from PLAN_CanBo (NULL for a member who is not on the staff list).
CREATE PROCEDURE MARK_ThongKe_NhiemVuGiangDay
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- All duties of the year: So_huong_dan = master's thesis topics supervised (SDH_DeTai, first or second supervisor);
    -- So_hoi_dong = council memberships (defence, review, title-change councils and doctoral proposal-defence
    -- committees, open and Kin); So_hoi_thao = seminar attendances not absent (school and faculty level);
    -- Tong_so = all of them.
    SELECT x.Ma_cb, c.Ho_ten,
        SUM(CASE WHEN x.Loai = 'HuongDan' THEN 1 ELSE 0 END) AS So_huong_dan,
        SUM(CASE WHEN x.Loai = 'HoiDong' THEN 1 ELSE 0 END) AS So_hoi_dong,
        SUM(CASE WHEN x.Loai = 'HoiThao' THEN 1 ELSE 0 END) AS So_hoi_thao,
        COUNT(*) AS Tong_so
    FROM (
        SELECT cb.Ma_cb, 'HoiDong' AS Loai, h.Ngay_lap AS Ngay, NULL AS Nam
        FROM SDH_DanhSachHoiDongChiTiet ct INNER JOIN SDH_DanhSachHoiDong h ON h.ID_hd = ct.ID_hd INNER JOIN PLAN_CanBo cb ON cb.ID_cb = ct.ID_cb
        UNION ALL SELECT ct.Ma_cb, 'HoiDong', COALESCE(h.Ngay_bao_ve, h.Ngay_qd), NULL
        FROM SDH_DanhSachHoiDongPhanBienChiTiet ct INNER JOIN SDH_DanhSachHoiDongPhanBien h ON h.ID_hoi_dong = ct.ID_hoi_dong
        UNION ALL SELECT ct.Ma_cb, 'HoiDong', h.Ngay_qd, NULL
        FROM SDH_HoiDongThayDoiTenDeTaiChiTiet ct INNER JOIN SDH_HoiDongThayDoiTenDeTai h ON h.ID_hoi_dong = ct.ID_hoi_dong
        UNION ALL SELECT Ma_cb1, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb2, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb3, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb4, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb5, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb1, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb2, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb3, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb4, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb5, 'HoiDong', Ngay_quyet_dinh, NULL FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT ct.Ma_cb, 'HoiThao', h.Thoi_gian, NULL
        FROM SDH_DanhSachHoiThaoCapTruongChiTiet ct INNER JOIN SDH_DanhSachHoiThaoCapTruong h ON h.ID_hoi_thao = ct.ID_hoi_thao
        WHERE ISNULL(ct.IsVang_mat, 0) = 0
        UNION ALL SELECT ct.Ma_cb, 'HoiThao', h.Thoi_gian, NULL
        FROM SDH_DanhSachHoiThaoCapKhoaChiTiet ct INNER JOIN SDH_DanhSachHoiThaoCapKhoa h ON h.ID_hoi_thao = ct.ID_hoi_thao
        WHERE ISNULL(ct.IsVang_mat, 0) = 0
        UNION ALL SELECT cb.Ma_cb, 'HuongDan', NULL, d.Nam
        FROM SDH_DeTai d INNER JOIN PLAN_CanBo cb ON cb.ID_cb = d.ID_cb_1
        UNION ALL SELECT cb.Ma_cb, 'HuongDan', NULL, d.Nam
        FROM SDH_DeTai d INNER JOIN PLAN_CanBo cb ON cb.ID_cb = d.ID_cb_2
    ) x
    LEFT JOIN PLAN_CanBo c ON c.Ma_cb = x.Ma_cb
    WHERE ISNULL(x.Ma_cb, '') <> ''
        AND CASE WHEN x.Ngay IS NULL THEN CONCAT(x.Nam, '-', x.Nam + 1)
            WHEN MONTH(x.Ngay) >= 9 THEN CONCAT(YEAR(x.Ngay), '-', YEAR(x.Ngay) + 1)
            ELSE CONCAT(YEAR(x.Ngay) - 1, '-', YEAR(x.Ngay)) END = @Nam_hoc
    GROUP BY x.Ma_cb, c.Ho_ten
    ORDER BY x.Ma_cb;
END
GO
CREATE PROCEDURE MARK_ThongKe_HuongDan_NhanXetLuanVan
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- Master's theses: So_huong_dan = topics supervised (SDH_DeTai, first or second supervisor, by the topic's Nam);
    -- So_nhan_xet = review-council memberships (SDH_DanhSachHoiDongPhanBienChiTiet, by the defence date, else the
    -- decision date).
    SELECT x.Ma_cb, c.Ho_ten,
        SUM(CASE WHEN x.Loai = 'HuongDan' THEN 1 ELSE 0 END) AS So_huong_dan,
        SUM(CASE WHEN x.Loai = 'NhanXet' THEN 1 ELSE 0 END) AS So_nhan_xet
    FROM (
        SELECT ct.Ma_cb, 'NhanXet' AS Loai, COALESCE(h.Ngay_bao_ve, h.Ngay_qd) AS Ngay, NULL AS Nam
        FROM SDH_DanhSachHoiDongPhanBienChiTiet ct INNER JOIN SDH_DanhSachHoiDongPhanBien h ON h.ID_hoi_dong = ct.ID_hoi_dong
        UNION ALL SELECT cb.Ma_cb, 'HuongDan', NULL, d.Nam
        FROM SDH_DeTai d INNER JOIN PLAN_CanBo cb ON cb.ID_cb = d.ID_cb_1
        UNION ALL SELECT cb.Ma_cb, 'HuongDan', NULL, d.Nam
        FROM SDH_DeTai d INNER JOIN PLAN_CanBo cb ON cb.ID_cb = d.ID_cb_2
    ) x
    LEFT JOIN PLAN_CanBo c ON c.Ma_cb = x.Ma_cb
    WHERE ISNULL(x.Ma_cb, '') <> ''
        AND CASE WHEN x.Ngay IS NULL THEN CONCAT(x.Nam, '-', x.Nam + 1)
            WHEN MONTH(x.Ngay) >= 9 THEN CONCAT(YEAR(x.Ngay), '-', YEAR(x.Ngay) + 1)
            ELSE CONCAT(YEAR(x.Ngay) - 1, '-', YEAR(x.Ngay)) END = @Nam_hoc
    GROUP BY x.Ma_cb, c.Ho_ten
    ORDER BY x.Ma_cb;
END
GO
CREATE PROCEDURE MARK_ThongKe_HuongDan_NhanXetLuanAn
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- Doctoral dissertations: memberships of proposal-defence committees by decision date, each of the five
    -- seats Ma_cb1..Ma_cb5 counted: So_hoi_dong = open committees (NCS_BaoVeDeCuong_HoiDong), So_hoi_dong_kin =
    -- closed ones (NCS_BaoVeDeCuong_HoiDongKin), Tong_so = both.
    SELECT x.Ma_cb, c.Ho_ten,
        SUM(CASE WHEN x.Loai = 'Mo' THEN 1 ELSE 0 END) AS So_hoi_dong,
        SUM(CASE WHEN x.Loai = 'Kin' THEN 1 ELSE 0 END) AS So_hoi_dong_kin,
        COUNT(*) AS Tong_so
    FROM (
        SELECT Ma_cb1 AS Ma_cb, 'Mo' AS Loai, Ngay_quyet_dinh AS Ngay FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb2, 'Mo', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb3, 'Mo', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb4, 'Mo', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb5, 'Mo', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDong
        UNION ALL SELECT Ma_cb1, 'Kin', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb2, 'Kin', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb3, 'Kin', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb4, 'Kin', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDongKin
        UNION ALL SELECT Ma_cb5, 'Kin', Ngay_quyet_dinh FROM NCS_BaoVeDeCuong_HoiDongKin
    ) x
    LEFT JOIN PLAN_CanBo c ON c.Ma_cb = x.Ma_cb
    WHERE ISNULL(x.Ma_cb, '') <> ''
        AND CASE WHEN MONTH(x.Ngay) >= 9 THEN CONCAT(YEAR(x.Ngay), '-', YEAR(x.Ngay) + 1)
            ELSE CONCAT(YEAR(x.Ngay) - 1, '-', YEAR(x.Ngay)) END = @Nam_hoc
    GROUP BY x.Ma_cb, c.Ho_ten
    ORDER BY x.Ma_cb;
END
GO
CREATE PROCEDURE MARK_ThongKe_ChamChuyenDe
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- Topic grading: So_hoi_dong_bao_ve = defence-council memberships (SDH_DanhSachHoiDongChiTiet, by the council's
    -- Ngay_lap); So_hoi_dong_doi_ten = title-change council memberships (SDH_HoiDongThayDoiTenDeTaiChiTiet, by
    -- Ngay_qd); Tong_so = both.
    SELECT x.Ma_cb, c.Ho_ten,
        SUM(CASE WHEN x.Loai = 'BaoVe' THEN 1 ELSE 0 END) AS So_hoi_dong_bao_ve,
        SUM(CASE WHEN x.Loai = 'DoiTen' THEN 1 ELSE 0 END) AS So_hoi_dong_doi_ten,
        COUNT(*) AS Tong_so
    FROM (
        SELECT cb.Ma_cb, 'BaoVe' AS Loai, h.Ngay_lap AS Ngay
        FROM SDH_DanhSachHoiDongChiTiet ct INNER JOIN SDH_DanhSachHoiDong h ON h.ID_hd = ct.ID_hd INNER JOIN PLAN_CanBo cb ON cb.ID_cb = ct.ID_cb
        UNION ALL SELECT ct.Ma_cb, 'DoiTen', h.Ngay_qd
        FROM SDH_HoiDongThayDoiTenDeTaiChiTiet ct INNER JOIN SDH_HoiDongThayDoiTenDeTai h ON h.ID_hoi_dong = ct.ID_hoi_dong
    ) x
    LEFT JOIN PLAN_CanBo c ON c.Ma_cb = x.Ma_cb
    WHERE ISNULL(x.Ma_cb, '') <> ''
        AND CASE WHEN MONTH(x.Ngay) >= 9 THEN CONCAT(YEAR(x.Ngay), '-', YEAR(x.Ngay) + 1)
            ELSE CONCAT(YEAR(x.Ngay) - 1, '-', YEAR(x.Ngay)) END = @Nam_hoc
    GROUP BY x.Ma_cb, c.Ho_ten
    ORDER BY x.Ma_cb;
END
GO
CREATE PROCEDURE MARK_ThongKe_HoiThao
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- Seminars attended (IsVang_mat not set), by the seminar's Thoi_gian: So_hoi_thao_cap_truong = school level,
    -- So_hoi_thao_cap_khoa = faculty level, Tong_so = both.
    SELECT x.Ma_cb, c.Ho_ten,
        SUM(CASE WHEN x.Loai = 'Truong' THEN 1 ELSE 0 END) AS So_hoi_thao_cap_truong,
        SUM(CASE WHEN x.Loai = 'Khoa' THEN 1 ELSE 0 END) AS So_hoi_thao_cap_khoa,
        COUNT(*) AS Tong_so
    FROM (
        SELECT ct.Ma_cb, 'Truong' AS Loai, h.Thoi_gian AS Ngay
        FROM SDH_DanhSachHoiThaoCapTruongChiTiet ct INNER JOIN SDH_DanhSachHoiThaoCapTruong h ON h.ID_hoi_thao = ct.ID_hoi_thao
        WHERE ISNULL(ct.IsVang_mat, 0) = 0
        UNION ALL SELECT ct.Ma_cb, 'Khoa', h.Thoi_gian
        FROM SDH_DanhSachHoiThaoCapKhoaChiTiet ct INNER JOIN SDH_DanhSachHoiThaoCapKhoa h ON h.ID_hoi_thao = ct.ID_hoi_thao
        WHERE ISNULL(ct.IsVang_mat, 0) = 0
    ) x
    LEFT JOIN PLAN_CanBo c ON c.Ma_cb = x.Ma_cb
    WHERE ISNULL(x.Ma_cb, '') <> ''
        AND CASE WHEN MONTH(x.Ngay) >= 9 THEN CONCAT(YEAR(x.Ngay), '-', YEAR(x.Ngay) + 1)
            ELSE CONCAT(YEAR(x.Ngay) - 1, '-', YEAR(x.Ngay)) END = @Nam_hoc
    GROUP BY x.Ma_cb, c.Ho_ten
    ORDER BY x.Ma_cb;
END
GO
