-- Candidates of an exam round (with their number and room once given); @ID_dot_tuyen (postgraduate) limits to one admission round, NULL or 0 = all.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_TheoDotThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_dot_tuyen int = NULL
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_chuyen_nganh, ts.ID_dot_tuyen,
            c.ID_thi_TS_chi_tiet, c.So_bao_danh, c.Ghi_chu_thi, c.ID_phong_thi, p.Ten_phong_thi
    FROM TS_DanhSachThiSinh ts
        LEFT JOIN TS_ToChucThiChiTiet c ON c.ID_thi_sinh = ts.ID_thi_sinh AND c.Nam_tuyen_sinh = ts.Nam_tuyen_sinh
            AND c.ID_he = ts.ID_he AND c.Dot_thi = ts.Dot_thi
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE ts.Nam_tuyen_sinh = @Nam_tuyen_sinh AND ts.ID_he = @ID_he AND ts.Dot_thi = @Dot_thi
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
    ORDER BY c.So_bao_danh, ts.Ho_ten;
END
GO

-- Candidates of the round still without a candidate number (SBD), in name order, for numbering.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_TheoDotThi_LapSBD
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_chuyen_nganh, ts.ID_dot_tuyen,
            c.ID_thi_TS_chi_tiet, c.So_bao_danh
    FROM TS_DanhSachThiSinh ts
        LEFT JOIN TS_ToChucThiChiTiet c ON c.ID_thi_sinh = ts.ID_thi_sinh AND c.Nam_tuyen_sinh = ts.Nam_tuyen_sinh
            AND c.ID_he = ts.ID_he AND c.Dot_thi = ts.Dot_thi
    WHERE ts.Nam_tuyen_sinh = @Nam_tuyen_sinh AND ts.ID_he = @ID_he AND ts.Dot_thi = @Dot_thi
        AND LEN(ISNULL(c.So_bao_danh, '')) = 0
    ORDER BY ts.Ho_ten;
END
GO

-- Candidates of an admission round who must take supplementary-knowledge (BSKT) subjects.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_TheoDotTuyen_BSKT
    @ID_dot_tuyen int
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_chuyen_nganh, cn.Ten_chuyen_nganh,
            (SELECT COUNT(*) FROM TS_ThiSinh_MonBSKT m WHERE m.ID_thi_sinh = ts.ID_thi_sinh) AS So_mon_BSKT
    FROM TS_DanhSachThiSinh ts
        LEFT JOIN TS_ChuyenNganh cn ON cn.ID_chuyen_nganh = ts.ID_chuyen_nganh
    WHERE ts.ID_dot_tuyen = @ID_dot_tuyen
        AND EXISTS (SELECT 1 FROM TS_ThiSinh_MonBSKT m WHERE m.ID_thi_sinh = ts.ID_thi_sinh)
    ORDER BY ts.Ho_ten;
END
GO

-- Candidates of the round with the name of their specialisation.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_TheoDotThi_TenChuyenNganh
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_dot_tuyen int = NULL
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_chuyen_nganh, ts.ID_dot_tuyen, cn.Ten_chuyen_nganh,
            c.ID_thi_TS_chi_tiet, c.So_bao_danh
    FROM TS_DanhSachThiSinh ts
        LEFT JOIN TS_ChuyenNganh cn ON cn.ID_chuyen_nganh = ts.ID_chuyen_nganh
        LEFT JOIN TS_ToChucThiChiTiet c ON c.ID_thi_sinh = ts.ID_thi_sinh AND c.Nam_tuyen_sinh = ts.Nam_tuyen_sinh
            AND c.ID_he = ts.ID_he AND c.Dot_thi = ts.Dot_thi
    WHERE ts.Nam_tuyen_sinh = @Nam_tuyen_sinh AND ts.ID_he = @ID_he AND ts.Dot_thi = @Dot_thi
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
    ORDER BY cn.Ten_chuyen_nganh, ts.Ho_ten;
END
GO

-- Candidates sitting the round (entered in TS_ToChucThiChiTiet).
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_chuyen_nganh, ts.ID_dot_tuyen,
            c.ID_thi_TS_chi_tiet, c.So_bao_danh, c.Ghi_chu_thi, c.ID_phong_thi, p.Ten_phong_thi
    FROM TS_ToChucThiChiTiet c
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi
    ORDER BY c.So_bao_danh;
END
GO

-- Highest candidate number of the round among the numbers @lengt characters long.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_GET_SBD_Max
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_dot_tuyen int,
    @lengt int
AS
BEGIN
    SELECT MAX(c.So_bao_danh) AS So_bao_danh
    FROM TS_ToChucThiChiTiet c
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
    WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
        AND LEN(c.So_bao_danh) = @lengt;
END
GO

-- Highest anonymous code of a subject in the round among the codes @lengt characters long.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_GET_So_phach_Max
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_dot_tuyen int,
    @ID_mon int,
    @lengt int
AS
BEGIN
    SELECT MAX(g.So_phach) AS So_phach
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
        AND LEN(g.So_phach) = @lengt;
END
GO

-- Sitting candidates of the round not yet given a room.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_ChuaPhanPhong
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_chuyen_nganh, ts.ID_dot_tuyen,
            c.ID_thi_TS_chi_tiet, c.So_bao_danh, c.Ghi_chu_thi, c.ID_phong_thi, p.Ten_phong_thi
    FROM TS_ToChucThiChiTiet c
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi
        AND ISNULL(c.ID_phong_thi, 0) = 0
    ORDER BY c.So_bao_danh;
END
GO

-- Sitting candidates of one room; @ID_mon limits to those who sit that subject, @ID_dot_tuyen to one admission round (NULL or 0 = all).
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi_SDH
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_phong_thi int,
    @ID_mon int = NULL,
    @ID_dot_tuyen int = NULL
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_chuyen_nganh, ts.ID_dot_tuyen,
            c.ID_thi_TS_chi_tiet, c.So_bao_danh, c.Ghi_chu_thi, c.ID_phong_thi, p.Ten_phong_thi
    FROM TS_ToChucThiChiTiet c
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi
        AND c.ID_phong_thi = @ID_phong_thi
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
        AND (ISNULL(@ID_mon, 0) = 0 OR EXISTS (SELECT 1 FROM TS_ToChucThiChiTiet_GanPhong g
            JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
            WHERE g.ID_thi_TS_chi_tiet = c.ID_thi_TS_chi_tiet AND t.ID_mon = @ID_mon))
    ORDER BY c.So_bao_danh;
END
GO

-- Candidates of one room sitting one subject.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi_TheoMon_SDH
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @ID_phong_thi int,
    @ID_dot_tuyen int = NULL
AS
BEGIN
    SELECT g.ID_thi_TS_Gan_Phong, g.ID_thi_TS, g.ID_thi_TS_chi_tiet, ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh,
            c.So_bao_danh, c.ID_phong_thi, p.Ten_phong_thi, g.Mien_thi, g.Ghi_chu_phong_thi, g.Tui_so, g.So_phach,
            g.Diem_thi, g.Diem_thi1, g.Diem_thi2, g.Ghi_chu_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND c.ID_phong_thi = @ID_phong_thi
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
    ORDER BY c.So_bao_danh;
END
GO

-- Candidates of one room sitting one subject.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_phong_thi int,
    @ID_mon int
AS
BEGIN
    SELECT g.ID_thi_TS_Gan_Phong, g.ID_thi_TS, g.ID_thi_TS_chi_tiet, ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh,
            c.So_bao_danh, c.ID_phong_thi, p.Ten_phong_thi, g.Mien_thi, g.Ghi_chu_phong_thi, g.Tui_so, g.So_phach,
            g.Diem_thi, g.Diem_thi1, g.Diem_thi2, g.Ghi_chu_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND c.ID_phong_thi = @ID_phong_thi
    ORDER BY c.So_bao_danh;
END
GO

-- Papers of a subject already put in a bag: bag @Tui_so, or every bag when @Tui_so is 0.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_TuiThi_DaDong
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @Tui_so int
AS
BEGIN
    SELECT g.ID_thi_TS_Gan_Phong, g.ID_thi_TS, g.ID_thi_TS_chi_tiet, ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh,
            c.So_bao_danh, c.ID_phong_thi, p.Ten_phong_thi, g.Mien_thi, g.Ghi_chu_phong_thi, g.Tui_so, g.So_phach,
            g.Diem_thi, g.Diem_thi1, g.Diem_thi2, g.Ghi_chu_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND ISNULL(g.Tui_so, 0) > 0
        AND (ISNULL(@Tui_so, 0) = 0 OR g.Tui_so = @Tui_so)
    ORDER BY g.Tui_so, g.So_phach;
END
GO

-- Papers of a subject in bag @Tui_so.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_TuiThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @Tui_so int
AS
BEGIN
    SELECT g.ID_thi_TS_Gan_Phong, g.ID_thi_TS, g.ID_thi_TS_chi_tiet, ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh,
            c.So_bao_danh, c.ID_phong_thi, p.Ten_phong_thi, g.Mien_thi, g.Ghi_chu_phong_thi, g.Tui_so, g.So_phach,
            g.Diem_thi, g.Diem_thi1, g.Diem_thi2, g.Ghi_chu_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND g.Tui_so = @Tui_so
    ORDER BY g.So_phach;
END
GO

-- Papers of a subject that can go into bag @Tui_so: not exempt, and in no bag yet or already in this one.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_ChuaDongTuiThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @Tui_so int
AS
BEGIN
    SELECT g.ID_thi_TS_Gan_Phong, g.ID_thi_TS, g.ID_thi_TS_chi_tiet, ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh,
            c.So_bao_danh, c.ID_phong_thi, p.Ten_phong_thi, g.Mien_thi, g.Ghi_chu_phong_thi, g.Tui_so, g.So_phach,
            g.Diem_thi, g.Diem_thi1, g.Diem_thi2, g.Ghi_chu_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND ISNULL(g.Mien_thi, 0) = 0
        AND (ISNULL(g.Tui_so, 0) = 0 OR g.Tui_so = @Tui_so)
    ORDER BY c.ID_phong_thi, c.So_bao_danh;
END
GO

-- Candidates sitting a subject, with exemption, bag, code and scores.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @ID_dot_tuyen int = NULL
AS
BEGIN
    SELECT g.ID_thi_TS_Gan_Phong, g.ID_thi_TS, g.ID_thi_TS_chi_tiet, ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh,
            c.So_bao_danh, c.ID_phong_thi, p.Ten_phong_thi, g.Mien_thi, g.Ghi_chu_phong_thi, g.Tui_so, g.So_phach,
            g.Diem_thi, g.Diem_thi1, g.Diem_thi2, g.Ghi_chu_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
    ORDER BY c.So_bao_danh;
END
GO

-- Papers of a subject to put in bags (exempt candidates have none), by room and candidate number.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_DongTui
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int
AS
BEGIN
    SELECT g.ID_thi_TS_Gan_Phong, g.ID_thi_TS, g.ID_thi_TS_chi_tiet, ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh,
            c.So_bao_danh, c.ID_phong_thi, p.Ten_phong_thi, g.Mien_thi, g.Ghi_chu_phong_thi, g.Tui_so, g.So_phach,
            g.Diem_thi, g.Diem_thi1, g.Diem_thi2, g.Ghi_chu_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        LEFT JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND ISNULL(g.Mien_thi, 0) = 0
    ORDER BY c.ID_phong_thi, c.So_bao_danh;
END
GO

-- Exam rooms of the round (rooms holding its candidates) with how many are placed in each.
CREATE PROCEDURE TS_HienThiDanhSach_PhongThi_DotThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int
AS
BEGIN
    SELECT p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi, COUNT(c.ID_thi_TS_chi_tiet) AS So_thi_sinh_da_xep
    FROM TS_ToChucThi_PhongThi p
        JOIN TS_ToChucThiChiTiet c ON c.ID_phong_thi = p.ID_phong_thi
    WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi
    GROUP BY p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi
    ORDER BY p.Ten_phong_thi;
END
GO

-- Rooms that can still take candidates of the round: used by no other round and not full.
CREATE PROCEDURE TS_HienThiDanhSach_PhongThi_DotThi_ChuaPhanPhong
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int
AS
BEGIN
    SELECT p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi,
            (SELECT COUNT(*) FROM TS_ToChucThiChiTiet c WHERE c.ID_phong_thi = p.ID_phong_thi AND c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi) AS So_thi_sinh_da_xep
    FROM TS_ToChucThi_PhongThi p
    WHERE NOT EXISTS (SELECT 1 FROM TS_ToChucThiChiTiet o WHERE o.ID_phong_thi = p.ID_phong_thi
            AND NOT (o.Nam_tuyen_sinh = @Nam_tuyen_sinh AND o.ID_he = @ID_he AND o.Dot_thi = @Dot_thi))
        AND (SELECT COUNT(*) FROM TS_ToChucThiChiTiet c WHERE c.ID_phong_thi = p.ID_phong_thi AND c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi) < ISNULL(p.So_thi_sinh, 0)
    ORDER BY p.Ten_phong_thi;
END
GO

-- Rooms of a subject in the round with the number of its candidates in each.
CREATE PROCEDURE TS_HienThiDanhSach_PhongThi_DotThi_TheoMonThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int
AS
BEGIN
    SELECT p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi, COUNT(g.ID_thi_TS_Gan_Phong) AS So_thi_sinh_du_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
    GROUP BY p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi
    ORDER BY p.Ten_phong_thi;
END
GO

-- Same, counting only candidates of the specialisations in @ID_chuyen_nganh_list (ids separated by commas, e.g. '3,7'; empty = all).
CREATE PROCEDURE TS_HienThiDanhSach_PhongThi_DotThi_TheoMonThi_By_NganhDuThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @ID_chuyen_nganh_list nvarchar(max) = NULL
AS
BEGIN
    SELECT p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi, COUNT(g.ID_thi_TS_Gan_Phong) AS So_thi_sinh_du_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND (LEN(ISNULL(@ID_chuyen_nganh_list, '')) = 0
            OR CONCAT(',', @ID_chuyen_nganh_list, ',') LIKE CONCAT('%,', ts.ID_chuyen_nganh, ',%'))
    GROUP BY p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi
    ORDER BY p.Ten_phong_thi;
END
GO

-- Same, counting only candidates of one admission round (0 = all).
CREATE PROCEDURE TS_HienThiDanhSach_PhongThi_DotThi_TheoMonThi_SDH
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @ID_dot_tuyen int
AS
BEGIN
    SELECT p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi, COUNT(g.ID_thi_TS_Gan_Phong) AS So_thi_sinh_du_thi
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
        JOIN TS_ToChucThi_PhongThi p ON p.ID_phong_thi = c.ID_phong_thi
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
    GROUP BY p.ID_phong_thi, p.Ten_phong_thi, p.ID_phong, p.So_thi_sinh, p.So_giam_thi
    ORDER BY p.Ten_phong_thi;
END
GO

-- Exam bags of a subject: number of papers and first and last anonymous code in each.
CREATE PROCEDURE TS_HienThiDanhSach_TuiThi_DotThi_TheoMonThi
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @ID_dot_tuyen int = NULL
AS
BEGIN
    SELECT g.Tui_so, COUNT(*) AS So_bai_thi, MIN(g.So_phach) AS Tu_so_phach, MAX(g.So_phach) AS Den_so_phach
    FROM TS_ToChucThiChiTiet_GanPhong g
        JOIN TS_ToChucThi t ON t.ID_thi_TS = g.ID_thi_TS
        JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon
        AND ISNULL(g.Tui_so, 0) > 0
        AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)
    GROUP BY g.Tui_so
    ORDER BY g.Tui_so;
END
GO

-- How a subject of the round is held (date, duration, form, lock) and how many candidates sit it (of one admission round when @ID_dot_tuyen is given).
CREATE PROCEDURE TS_ToChucThi_DotThi_MonThi_SDH
    @Nam_tuyen_sinh int,
    @ID_he int,
    @Dot_thi int,
    @ID_mon int,
    @ID_dot_tuyen int = NULL
AS
BEGIN
    SELECT t.ID_thi_TS, t.Nam_tuyen_sinh, t.ID_he, t.Dot_thi, t.ID_mon, t.Ngay_thi, t.Thoi_gian_lam_bai, t.ID_hinh_thuc_thi,
            t.Locked, t.Thoi_gian_thi_mon, t.Thoi_gian_lam_thu_tuc,
            (SELECT COUNT(*) FROM TS_ToChucThiChiTiet_GanPhong g
                JOIN TS_ToChucThiChiTiet c ON c.ID_thi_TS_chi_tiet = g.ID_thi_TS_chi_tiet
                JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = c.ID_thi_sinh
                WHERE g.ID_thi_TS = t.ID_thi_TS AND (ISNULL(@ID_dot_tuyen, 0) = 0 OR ts.ID_dot_tuyen = @ID_dot_tuyen)) AS So_thi_sinh
    FROM TS_ToChucThi t
    WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon;
END
GO

-- Adds a subject to the round, once per subject (none added when it is there: no id).
CREATE PROCEDURE TS_ToChucThi_Insert
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int,
    @ID_mon int,
    @Ngay_thi datetime = NULL,
    @Thoi_gian_lam_bai int,
    @ID_hinh_thuc_thi int,
    @Locked bit,
    @Thoi_gian_thi_mon nvarchar(100) = NULL
AS
BEGIN
    INSERT INTO TS_ToChucThi (Nam_tuyen_sinh, ID_he, Dot_thi, ID_mon, Ngay_thi, Thoi_gian_lam_bai, ID_hinh_thuc_thi, Locked, Thoi_gian_thi_mon)
    SELECT @Nam_tuyen_sinh, @ID_he, @Dot_thi, @ID_mon, @Ngay_thi, @Thoi_gian_lam_bai, @ID_hinh_thuc_thi, @Locked, @Thoi_gian_thi_mon
    WHERE NOT EXISTS (SELECT 1 FROM TS_ToChucThi t WHERE t.Nam_tuyen_sinh = @Nam_tuyen_sinh AND t.ID_he = @ID_he AND t.Dot_thi = @Dot_thi AND t.ID_mon = @ID_mon);
    SELECT SCOPE_IDENTITY();
END
GO

-- Changes how a subject of the round is held.
CREATE PROCEDURE TS_ToChucThi_Update
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int,
    @ID_mon int,
    @Ngay_thi datetime = NULL,
    @Thoi_gian_lam_bai int,
    @ID_hinh_thuc_thi int,
    @Locked bit,
    @Thoi_gian_thi_mon nvarchar(100) = NULL,
    @Thoi_gian_lam_thu_tuc nvarchar(100) = NULL
AS
BEGIN
    UPDATE TS_ToChucThi SET Ngay_thi = @Ngay_thi, Thoi_gian_lam_bai = @Thoi_gian_lam_bai, ID_hinh_thuc_thi = @ID_hinh_thuc_thi,
        Locked = @Locked, Thoi_gian_thi_mon = @Thoi_gian_thi_mon, Thoi_gian_lam_thu_tuc = @Thoi_gian_lam_thu_tuc
    WHERE Nam_tuyen_sinh = @Nam_tuyen_sinh AND ID_he = @ID_he AND Dot_thi = @Dot_thi AND ID_mon = @ID_mon;
    SELECT @@ROWCOUNT;
END
GO

-- Enters a candidate in the round with a candidate number, once per round (none added when there: no id).
CREATE PROCEDURE TS_ToChucThiChiTiet_ThemMoi
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int,
    @ID_thi_sinh int,
    @So_bao_danh nvarchar(20) = NULL,
    @Ghi_chu_thi nvarchar(500) = NULL
AS
BEGIN
    INSERT INTO TS_ToChucThiChiTiet (Nam_tuyen_sinh, ID_he, Dot_thi, ID_thi_sinh, So_bao_danh, Ghi_chu_thi)
    SELECT @Nam_tuyen_sinh, @ID_he, @Dot_thi, @ID_thi_sinh, @So_bao_danh, @Ghi_chu_thi
    WHERE NOT EXISTS (SELECT 1 FROM TS_ToChucThiChiTiet c WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi AND c.ID_thi_sinh = @ID_thi_sinh);
    SELECT SCOPE_IDENTITY();
END
GO

-- Puts a candidate of the round in an exam room.
CREATE PROCEDURE TS_ToChucThiChiTiet_Update_PhongThi
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int,
    @ID_thi_sinh int,
    @ID_phong_thi int
AS
BEGIN
    UPDATE TS_ToChucThiChiTiet SET ID_phong_thi = @ID_phong_thi
    WHERE Nam_tuyen_sinh = @Nam_tuyen_sinh AND ID_he = @ID_he AND Dot_thi = @Dot_thi AND ID_thi_sinh = @ID_thi_sinh;
    SELECT @@ROWCOUNT;
END
GO

-- Gives a candidate of the round a new candidate number.
CREATE PROCEDURE TS_ToChucThiChiTiet_Update_SBD
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int,
    @ID_thi_sinh int,
    @So_bao_danh nvarchar(20) = NULL
AS
BEGIN
    UPDATE TS_ToChucThiChiTiet SET So_bao_danh = @So_bao_danh
    WHERE Nam_tuyen_sinh = @Nam_tuyen_sinh AND ID_he = @ID_he AND Dot_thi = @Dot_thi AND ID_thi_sinh = @ID_thi_sinh;
    SELECT @@ROWCOUNT;
END
GO

-- Takes one candidate out of the round, with his subject sittings.
CREATE PROCEDURE TS_ToChucThiChiTiet_Delete_ID_thi_sinh
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int,
    @ID_thi_sinh int
AS
BEGIN
    DELETE FROM TS_ToChucThiChiTiet_GanPhong
    WHERE ID_thi_TS_chi_tiet IN (SELECT c.ID_thi_TS_chi_tiet FROM TS_ToChucThiChiTiet c
        WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi AND c.ID_thi_sinh = @ID_thi_sinh);
    DELETE FROM TS_ToChucThiChiTiet
    WHERE Nam_tuyen_sinh = @Nam_tuyen_sinh AND ID_he = @ID_he AND Dot_thi = @Dot_thi AND ID_thi_sinh = @ID_thi_sinh;
    SELECT @@ROWCOUNT;
END
GO

-- Takes every candidate out of the round, with their subject sittings.
CREATE PROCEDURE TS_ToChucThiChiTiet_Delete
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int
AS
BEGIN
    DELETE FROM TS_ToChucThiChiTiet_GanPhong
    WHERE ID_thi_TS_chi_tiet IN (SELECT c.ID_thi_TS_chi_tiet FROM TS_ToChucThiChiTiet c WHERE c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi);
    DELETE FROM TS_ToChucThiChiTiet
    WHERE Nam_tuyen_sinh = @Nam_tuyen_sinh AND ID_he = @ID_he AND Dot_thi = @Dot_thi;
    SELECT @@ROWCOUNT;
END
GO

-- Undoes the round's room allocation: deletes the rooms that only this round uses and takes its candidates out of their rooms (answers how many).
CREATE PROCEDURE TS_ToChucThi_PhongThi_Delete
    @Dot_thi int,
    @Nam_tuyen_sinh int,
    @ID_he int
AS
BEGIN
    DELETE FROM TS_ToChucThi_PhongThi
    WHERE EXISTS (SELECT 1 FROM TS_ToChucThiChiTiet c WHERE c.ID_phong_thi = TS_ToChucThi_PhongThi.ID_phong_thi
            AND c.Nam_tuyen_sinh = @Nam_tuyen_sinh AND c.ID_he = @ID_he AND c.Dot_thi = @Dot_thi)
        AND NOT EXISTS (SELECT 1 FROM TS_ToChucThiChiTiet o WHERE o.ID_phong_thi = TS_ToChucThi_PhongThi.ID_phong_thi
            AND NOT (o.Nam_tuyen_sinh = @Nam_tuyen_sinh AND o.ID_he = @ID_he AND o.Dot_thi = @Dot_thi));
    UPDATE TS_ToChucThiChiTiet SET ID_phong_thi = NULL
    WHERE Nam_tuyen_sinh = @Nam_tuyen_sinh AND ID_he = @ID_he AND Dot_thi = @Dot_thi AND ID_phong_thi IS NOT NULL;
    SELECT @@ROWCOUNT;
END
GO

-- Creates an exam room: name, physical room, places, invigilators.
CREATE PROCEDURE TS_ToChucThi_PhongThi_ThemMoi
    @Ten_phong_thi nvarchar(100) = NULL,
    @ID_phong int,
    @So_thi_sinh int,
    @So_giam_thi int
AS
BEGIN
    INSERT INTO TS_ToChucThi_PhongThi (Ten_phong_thi, ID_phong, So_thi_sinh, So_giam_thi)
    VALUES (@Ten_phong_thi, @ID_phong, @So_thi_sinh, @So_giam_thi);
    SELECT SCOPE_IDENTITY();
END
GO

-- Enters a sitting candidate for a subject (once; none added when there: no id).
CREATE PROCEDURE TS_ToChucThiChiTiet_GanPhong_Insert
    @ID_thi_TS int,
    @ID_thi_TS_chi_tiet int,
    @Mien_thi bit,
    @Ghi_chu_phong_thi nvarchar(500) = NULL
AS
BEGIN
    INSERT INTO TS_ToChucThiChiTiet_GanPhong (ID_thi_TS, ID_thi_TS_chi_tiet, Mien_thi, Ghi_chu_phong_thi)
    SELECT @ID_thi_TS, @ID_thi_TS_chi_tiet, @Mien_thi, @Ghi_chu_phong_thi
    WHERE NOT EXISTS (SELECT 1 FROM TS_ToChucThiChiTiet_GanPhong g
        WHERE g.ID_thi_TS = @ID_thi_TS AND g.ID_thi_TS_chi_tiet = @ID_thi_TS_chi_tiet);
    SELECT SCOPE_IDENTITY();
END
GO

-- Saves a candidate's exemption from a subject and its note.
CREATE PROCEDURE TS_ToChucThiChiTiet_GanPhong_Update_MienThi
    @ID_thi_TS int,
    @ID_thi_TS_chi_tiet int,
    @Mien_thi bit,
    @Ghi_chu_phong_thi nvarchar(500) = NULL
AS
BEGIN
    UPDATE TS_ToChucThiChiTiet_GanPhong SET Mien_thi = @Mien_thi, Ghi_chu_phong_thi = @Ghi_chu_phong_thi
    WHERE ID_thi_TS = @ID_thi_TS AND ID_thi_TS_chi_tiet = @ID_thi_TS_chi_tiet;
    SELECT @@ROWCOUNT;
END
GO

-- Puts a candidate's paper of a subject in a bag under an anonymous code.
CREATE PROCEDURE TS_ToChucThiChiTiet_GanPhong_Update
    @Tui_so int,
    @So_phach nvarchar(20) = NULL,
    @ID_thi_TS int,
    @ID_thi_TS_chi_tiet int
AS
BEGIN
    UPDATE TS_ToChucThiChiTiet_GanPhong SET Tui_so = @Tui_so, So_phach = @So_phach
    WHERE ID_thi_TS = @ID_thi_TS AND ID_thi_TS_chi_tiet = @ID_thi_TS_chi_tiet;
    SELECT @@ROWCOUNT;
END
GO

-- Empties a bag of a subject: its papers lose bag and code.
CREATE PROCEDURE TS_ToChucThiChiTiet_GanPhong_Del_Tui
    @Tui_so int,
    @ID_thi_TS int
AS
BEGIN
    UPDATE TS_ToChucThiChiTiet_GanPhong SET Tui_so = NULL, So_phach = NULL
    WHERE ID_thi_TS = @ID_thi_TS AND Tui_so = @Tui_so;
    SELECT @@ROWCOUNT;
END
GO

-- Enters a candidate's score of a subject; a locked subject takes no score (answers 0).
CREATE PROCEDURE TS_ToChucThiChiTiet_GanPhong_Update_DiemThi
    @ID_thi_TS_Gan_Phong int,
    @Diem_thi float = NULL,
    @Mien_thi bit,
    @Ghi_chu_thi nvarchar(500) = NULL
AS
BEGIN
    UPDATE TS_ToChucThiChiTiet_GanPhong SET Diem_thi = @Diem_thi, Mien_thi = @Mien_thi, Ghi_chu_thi = @Ghi_chu_thi
    WHERE ID_thi_TS_Gan_Phong = @ID_thi_TS_Gan_Phong
        AND NOT EXISTS (SELECT 1 FROM TS_ToChucThi t
            WHERE t.ID_thi_TS = TS_ToChucThiChiTiet_GanPhong.ID_thi_TS AND t.Locked = 1);
    SELECT @@ROWCOUNT;
END
GO

-- Enters the two component scores; the subject score is their sum (none while one is missing). A locked subject takes no score.
CREATE PROCEDURE TS_ToChucThiChiTiet_GanPhong_Update_DiemThi_ThanhPhan
    @ID_thi_TS_Gan_Phong int,
    @Diem_thi1 float = NULL,
    @Diem_thi2 float = NULL,
    @Mien_thi bit,
    @Ghi_chu_thi nvarchar(500) = NULL
AS
BEGIN
    UPDATE TS_ToChucThiChiTiet_GanPhong SET Diem_thi1 = @Diem_thi1, Diem_thi2 = @Diem_thi2, Diem_thi = @Diem_thi1 + @Diem_thi2,
        Mien_thi = @Mien_thi, Ghi_chu_thi = @Ghi_chu_thi
    WHERE ID_thi_TS_Gan_Phong = @ID_thi_TS_Gan_Phong
        AND NOT EXISTS (SELECT 1 FROM TS_ToChucThi t
            WHERE t.ID_thi_TS = TS_ToChucThiChiTiet_GanPhong.ID_thi_TS AND t.Locked = 1);
    SELECT @@ROWCOUNT;
END
GO

-- Candidates of a specialisation who must take the supplementary-knowledge subject @ID_mon.
CREATE PROCEDURE TS_HienThiDanhSach_ThiSinh_Hoc_BSKT
    @ID_chuyen_nganh int,
    @ID_mon int
AS
BEGIN
    SELECT ts.ID_thi_sinh, ts.Ma_ho_so, ts.Ho_ten, ts.Ngay_sinh, ts.ID_dot_tuyen, ts.ID_chuyen_nganh, m.ID_mon
    FROM TS_ThiSinh_MonBSKT m
        JOIN TS_DanhSachThiSinh ts ON ts.ID_thi_sinh = m.ID_thi_sinh
    WHERE ts.ID_chuyen_nganh = @ID_chuyen_nganh AND m.ID_mon = @ID_mon
    ORDER BY ts.Ho_ten;
END
GO

-- Moves the admitted candidates of an admission round into the student records, once each (a candidate keeps the ID_sv he got), and lists the round's students.
CREATE PROCEDURE TS_XetTuyen_ChuyenDuLieuTrungTuyenSangNhapHoc
    @ID_dot_tuyen int
AS
BEGIN
    INSERT INTO STU_HoSoSinhVien (Ma_ho_so, Ho_ten, ID_he, ID_chuyen_nganh)
    SELECT ts.Ma_ho_so, ts.Ho_ten, ts.ID_he, ts.ID_chuyen_nganh
    FROM TS_DanhSachThiSinh ts
    WHERE ts.ID_dot_tuyen = @ID_dot_tuyen AND ts.Trung_tuyen = 1 AND ts.ID_sv IS NULL;
    UPDATE TS_DanhSachThiSinh SET ID_sv = (SELECT MAX(s.ID_sv) FROM STU_HoSoSinhVien s WHERE s.Ma_ho_so = TS_DanhSachThiSinh.Ma_ho_so)
    WHERE ID_dot_tuyen = @ID_dot_tuyen AND Trung_tuyen = 1 AND ID_sv IS NULL;
    SELECT s.ID_sv, s.Ma_sv, s.Ma_ho_so, s.Ho_ten, s.ID_he, s.ID_chuyen_nganh
    FROM STU_HoSoSinhVien s
        JOIN TS_DanhSachThiSinh ts ON ts.ID_sv = s.ID_sv
    WHERE ts.ID_dot_tuyen = @ID_dot_tuyen
    ORDER BY s.Ho_ten;
END
GO
