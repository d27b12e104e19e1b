CREATE PROCEDURE STU_KhungDiemRenLuyen_HienThi_DanhSach
AS
BEGIN
    SELECT ID_khung_rl, Noi_dung_rl, ID_loai_rl, Muc_diem1, Muc_diem2, Ghi_chu, Giam_diem
    FROM STU_KhungDiemRenLuyen
    ORDER BY ID_loai_rl, ID_khung_rl;
END
GO
CREATE PROCEDURE STU_KhungDiemRenLuyen_ThemMoi
    @Noi_dung_rl nvarchar(500) = NULL,
    @ID_loai_rl int,
    @Muc_diem1 float,
    @Muc_diem2 float,
    @Ghi_chu nvarchar(500) = NULL,
    @Giam_diem bit
AS
BEGIN
    INSERT INTO STU_KhungDiemRenLuyen (Noi_dung_rl, ID_loai_rl, Muc_diem1, Muc_diem2, Ghi_chu, Giam_diem)
    VALUES (@Noi_dung_rl, @ID_loai_rl, @Muc_diem1, @Muc_diem2, @Ghi_chu, @Giam_diem);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE STU_KhungDiemRenLuyen_CapNhat
    @ID_khung_rl int,
    @Noi_dung_rl nvarchar(500) = NULL,
    @ID_loai_rl int,
    @Muc_diem1 float,
    @Muc_diem2 float,
    @Ghi_chu nvarchar(500) = NULL,
    @Giam_diem bit
AS
BEGIN
    UPDATE STU_KhungDiemRenLuyen
    SET Noi_dung_rl = @Noi_dung_rl, ID_loai_rl = @ID_loai_rl, Muc_diem1 = @Muc_diem1,
        Muc_diem2 = @Muc_diem2, Ghi_chu = @Ghi_chu, Giam_diem = @Giam_diem
    WHERE ID_khung_rl = @ID_khung_rl;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_KhungDiemRenLuyen_Xoa
    @ID_khung_rl int
AS
BEGIN
    DELETE FROM STU_KhungDiemRenLuyen WHERE ID_khung_rl = @ID_khung_rl;
    SELECT @@ROWCOUNT;
END
GO
