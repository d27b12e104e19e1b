-- Procedures of KhoanNopGiayBao_DataAccess.vb: the fee items printed on admission notices, per
-- intake year, ID_he and admission major. @Id_chuyen_nganh carries the major's code
-- (KhoanNopGiayBao.Nganh_tuyen_sinh, a string) and is stored as Nganh_tuyen_sinh.

CREATE PROCEDURE STU_KhoanNopGiayBao_Load_List
AS
BEGIN
    SELECT ID_khoan_nop, Ten_khoan_nop, Noi_dung, Nam_nhap_hoc, ID_he, Nganh_tuyen_sinh
    FROM STU_KhoanNopGiayBao
    ORDER BY Nam_nhap_hoc DESC, ID_he, Nganh_tuyen_sinh, ID_khoan_nop;
END
GO

CREATE PROCEDURE STU_KhoanNopGiayBao_Insert
    @Ten_khoan_nop nvarchar(200) = NULL,
    @Noi_dung nvarchar(500) = NULL,
    @Nam_nhap_hoc int,
    @Id_he int,
    @Id_chuyen_nganh nvarchar(20) = NULL
AS
BEGIN
    INSERT INTO STU_KhoanNopGiayBao (Ten_khoan_nop, Noi_dung, Nam_nhap_hoc, ID_he, Nganh_tuyen_sinh)
    VALUES (@Ten_khoan_nop, @Noi_dung, @Nam_nhap_hoc, @Id_he, @Id_chuyen_nganh);
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_KhoanNopGiayBao_Update
    @Id_khoan_nop int,
    @Ten_khoan_nop nvarchar(200) = NULL,
    @Noi_dung nvarchar(500) = NULL,
    @Nam_nhap_hoc int,
    @Id_he int,
    @Id_chuyen_nganh nvarchar(20) = NULL
AS
BEGIN
    UPDATE STU_KhoanNopGiayBao
    SET Ten_khoan_nop = @Ten_khoan_nop,
        Noi_dung = @Noi_dung,
        Nam_nhap_hoc = @Nam_nhap_hoc,
        ID_he = @Id_he,
        Nganh_tuyen_sinh = @Id_chuyen_nganh
    WHERE ID_khoan_nop = @Id_khoan_nop;
    SELECT @@ROWCOUNT;
END
GO

-- The caller reads a DataTable: one row, the count of items deleted.
CREATE PROCEDURE STU_KhoanNopGiayBao_Del
    @Id_khoan_nop int
AS
BEGIN
    DELETE FROM STU_KhoanNopGiayBao WHERE ID_khoan_nop = @Id_khoan_nop;
    SELECT @@ROWCOUNT AS So_dong;
END
GO
