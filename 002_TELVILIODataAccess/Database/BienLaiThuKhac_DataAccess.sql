-- Procedures called by BienLaiThuKhac_DataAccess: the dormitory's other-fee receipts and their lines.

CREATE PROCEDURE KTX_BienLaiThuKhac_ThemMoi
    @Hoc_ky int,
    @Nam_hoc nvarchar(20) = NULL,
    @Dot_thu int,
    @Lan_thu int,
    @ID_sv int = NULL,
    @Thu_chi bit,
    @So_phieu nvarchar(50) = NULL,
    @Ngay_thu datetime = NULL,
    @Noi_dung nvarchar(500) = NULL,
    @So_tien int,
    @So_tien_chu nvarchar(500) = NULL,
    @Ngoai_te nvarchar(20) = NULL,
    @Huy_phieu bit,
    @Ghi_chu nvarchar(500) = NULL,
    @Nguoi_thu nvarchar(100) = NULL,
    @Printed bit,
    @Gian_thu bit,
    @so_phieu_header nvarchar(20) = NULL,
    @ID_loai int,
    @Ma_don_hang int,
    @So_phieu_main int,
    @Hoc_lai int,
    @Signature nvarchar(max) = NULL,
    @Hinh_thuc_thu int,
    @Nguoi_huy nvarchar(100) = NULL,
    @Nguoi_sua_phieu nvarchar(100) = NULL,
    @Chi_tu_hoa_don bit,
    @Hoa_don_chi nvarchar(100) = NULL,
    @ID_thi_sinh int,
    @Nam_tuyen_sinh int,
    @Nhap_hoc bit,
    @Loai_thu int,
    @Trang_thai_xuat_HD bit = NULL,
    @ID_co_so int = NULL,
    @So_phieu_Group int = NULL
AS
BEGIN
    INSERT INTO KTX_BienLaiThuKhac (Hoc_ky, Nam_hoc, Dot_thu, Lan_thu, ID_sv, Thu_chi, So_phieu, Ngay_thu, Noi_dung,
        So_tien, So_tien_chu, Ngoai_te, Huy_phieu, Ghi_chu, Nguoi_thu, Printed, Gian_thu, so_phieu_header, ID_loai,
        Ma_don_hang, So_phieu_main, Hoc_lai, Signature, Hinh_thuc_thu, Nguoi_huy, Nguoi_sua_phieu, Chi_tu_hoa_don,
        Hoa_don_chi, ID_thi_sinh, Nam_tuyen_sinh, Nhap_hoc, Loai_thu, Trang_thai_xuat_HD, ID_co_so, So_phieu_Group)
    VALUES (@Hoc_ky, @Nam_hoc, @Dot_thu, @Lan_thu, @ID_sv, @Thu_chi, @So_phieu, @Ngay_thu, @Noi_dung,
        @So_tien, @So_tien_chu, @Ngoai_te, @Huy_phieu, @Ghi_chu, @Nguoi_thu, @Printed, @Gian_thu, @so_phieu_header, @ID_loai,
        @Ma_don_hang, @So_phieu_main, @Hoc_lai, @Signature, @Hinh_thuc_thu, @Nguoi_huy, @Nguoi_sua_phieu, @Chi_tu_hoa_don,
        @Hoa_don_chi, @ID_thi_sinh, @Nam_tuyen_sinh, @Nhap_hoc, @Loai_thu, @Trang_thai_xuat_HD, @ID_co_so, @So_phieu_Group);
    SELECT SCOPE_IDENTITY();
END
GO

-- Deletes the receipt and its lines; the number of receipts deleted.
CREATE PROCEDURE KTX_BienLaiThuKhac_Xoa
    @ID_bien_lai int
AS
BEGIN
    DELETE FROM KTX_BienLaiThuKhacChiTiet WHERE ID_bien_lai = @ID_bien_lai;
    DELETE FROM KTX_BienLaiThuKhac WHERE ID_bien_lai = @ID_bien_lai;
    SELECT @@ROWCOUNT;
END
GO

-- A line of an existing receipt: the new ID_bien_lai_sub, or 0 when there is no such receipt.
CREATE PROCEDURE KTX_BienLaiThuKhacChiTiet_ThemMoi
    @ID_bien_lai int,
    @ID_thu_chi int,
    @So_tien int
AS
BEGIN
    INSERT INTO KTX_BienLaiThuKhacChiTiet (ID_bien_lai, ID_thu_chi, So_tien)
    SELECT @ID_bien_lai, @ID_thu_chi, @So_tien
    WHERE EXISTS (SELECT 1 FROM KTX_BienLaiThuKhac WHERE ID_bien_lai = @ID_bien_lai);
    SELECT SCOPE_IDENTITY();
END
GO
