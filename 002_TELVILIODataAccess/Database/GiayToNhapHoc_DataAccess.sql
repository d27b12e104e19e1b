-- Procedures of GiayToNhapHoc_DataAccess: the entry-paper types (table GiayToNhapHoc).

CREATE PROCEDURE STU_GiayToNhapHoc_Load_List
AS
BEGIN
    SELECT Id_giay_to, Ma_giay_to, Ten_giay_to, Nam_nhap_hoc, ID_he
    FROM GiayToNhapHoc
    ORDER BY Nam_nhap_hoc, ID_he, Id_giay_to;
END
GO

CREATE PROCEDURE STU_GiayToNhapHoc_Insert
    @Ten_giay_to nvarchar(255) = NULL,
    @Nam_nhap_hoc int,
    @Ma_giay_to nvarchar(50) = NULL,
    @ID_he int
AS
BEGIN
    INSERT INTO GiayToNhapHoc (Ten_giay_to, Nam_nhap_hoc, Ma_giay_to, ID_he)
    VALUES (@Ten_giay_to, @Nam_nhap_hoc, @Ma_giay_to, @ID_he);
    SELECT SCOPE_IDENTITY();
END
GO

-- The row to change is the one named by @Id_giay_to.
CREATE PROCEDURE STU_GiayToNhapHoc_Update
    @Id_giay_to int,
    @Ten_giay_to nvarchar(255) = NULL,
    @Nam_nhap_hoc int,
    @Ma_giay_to nvarchar(50) = NULL,
    @ID_he int
AS
BEGIN
    UPDATE GiayToNhapHoc
    SET Ten_giay_to = @Ten_giay_to, Nam_nhap_hoc = @Nam_nhap_hoc, Ma_giay_to = @Ma_giay_to, ID_he = @ID_he
    WHERE Id_giay_to = @Id_giay_to;
    SELECT @@ROWCOUNT;
END
GO

-- The caller reads the answer as a DataTable: one row holding the number of rows deleted.
CREATE PROCEDURE STU_GiayToNhapHoc_Del
    @Id_giay_to int
AS
BEGIN
    DELETE FROM GiayToNhapHoc WHERE Id_giay_to = @Id_giay_to;
    SELECT @@ROWCOUNT;
END
GO
