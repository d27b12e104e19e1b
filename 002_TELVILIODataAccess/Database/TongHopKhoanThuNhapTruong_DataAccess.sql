CREATE PROCEDURE ACC_TongHop_TungKhoanThu_NhapHoc
    @Hoc_ky int,
    @Nam_hoc nvarchar(20),
    @ID_thu_chi int
AS
BEGIN
    -- what each student paid for one fee item in the term's enrolment receipts
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, c.ID_thu_chi, t.Ten_thu_chi,
        COUNT(DISTINCT b.ID_bien_lai) AS So_bien_lai, SUM(c.So_tien) AS So_tien
    FROM ACC_BienLaiThu b
    INNER JOIN ACC_BienLaiThuChiTiet c ON c.ID_bien_lai = b.ID_bien_lai
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = b.ID_sv
    LEFT JOIN ACC_ThuChi t ON t.ID_thu_chi = c.ID_thu_chi
    WHERE b.Nhap_hoc = 1 AND b.Hoc_ky = @Hoc_ky AND b.Nam_hoc = @Nam_hoc AND c.ID_thu_chi = @ID_thu_chi
    GROUP BY s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, c.ID_thu_chi, t.Ten_thu_chi
    ORDER BY s.Ma_sv;
END
GO
CREATE PROCEDURE ACC_Load_BienLaiThuSinhVien_NhapHoc
    @Hoc_ky int,
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- the term's enrolment receipts, one row each, with the student and the receipt's total
    SELECT b.ID_bien_lai, b.So_phieu, b.Ngay_thu, s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop,
        ISNULL(SUM(c.So_tien), 0) AS Tong_tien
    FROM ACC_BienLaiThu b
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = b.ID_sv
    LEFT JOIN ACC_BienLaiThuChiTiet c ON c.ID_bien_lai = b.ID_bien_lai
    WHERE b.Nhap_hoc = 1 AND b.Hoc_ky = @Hoc_ky AND b.Nam_hoc = @Nam_hoc
    GROUP BY b.ID_bien_lai, b.So_phieu, b.Ngay_thu, s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop
    ORDER BY s.Ma_sv, b.ID_bien_lai;
END
GO
CREATE PROCEDURE ACC_BienLaiThu_TongHop_LietKeCacLoaiThu_Load_TH
    @Hoc_ky int,
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- the fee items collected on the term's enrolment receipts, with how many students paid and the total
    SELECT c.ID_thu_chi, t.Ten_thu_chi, COUNT(DISTINCT b.ID_sv) AS So_sinh_vien, SUM(c.So_tien) AS Tong_tien
    FROM ACC_BienLaiThu b
    INNER JOIN ACC_BienLaiThuChiTiet c ON c.ID_bien_lai = b.ID_bien_lai
    LEFT JOIN ACC_ThuChi t ON t.ID_thu_chi = c.ID_thu_chi
    WHERE b.Nhap_hoc = 1 AND b.Hoc_ky = @Hoc_ky AND b.Nam_hoc = @Nam_hoc
    GROUP BY c.ID_thu_chi, t.Ten_thu_chi
    ORDER BY c.ID_thu_chi;
END
GO
CREATE PROCEDURE ACC_BienLaiThu_TongHop_LietKeCacLoaiThu_TheoSinhVien_TH
    @Hoc_ky int,
    @Nam_hoc nvarchar(20)
AS
BEGIN
    -- per student and fee item, the amount paid on the term's enrolment receipts
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, c.ID_thu_chi, t.Ten_thu_chi, SUM(c.So_tien) AS So_tien
    FROM ACC_BienLaiThu b
    INNER JOIN ACC_BienLaiThuChiTiet c ON c.ID_bien_lai = b.ID_bien_lai
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = b.ID_sv
    LEFT JOIN ACC_ThuChi t ON t.ID_thu_chi = c.ID_thu_chi
    WHERE b.Nhap_hoc = 1 AND b.Hoc_ky = @Hoc_ky AND b.Nam_hoc = @Nam_hoc
    GROUP BY s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, c.ID_thu_chi, t.Ten_thu_chi
    ORDER BY s.Ma_sv, c.ID_thu_chi;
END
GO
CREATE PROCEDURE STU_DanhSachChuaDongLePhi_NhapHoc
    @Nam_nhap_hoc int
AS
BEGIN
    -- students who entered in that year and have no enrolment receipt
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, l.Ten_lop
    FROM STU_HoSoSinhVien s
    LEFT JOIN STU_Lop l ON l.ID_lop = s.ID_lop
    WHERE s.Nam_nhap_hoc = @Nam_nhap_hoc
        AND NOT EXISTS (SELECT 1 FROM ACC_BienLaiThu b WHERE b.ID_sv = s.ID_sv AND b.Nhap_hoc = 1)
    ORDER BY s.Ma_sv;
END
GO
