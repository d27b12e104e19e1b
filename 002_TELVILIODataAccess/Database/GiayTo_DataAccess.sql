-- Procedures of GiayTo_DataAccess: the admission document catalogue (dmGiayTo) and the documents
-- that each intake (Nam_nhap_hoc, ID_he, ID_doi_tuong_ts) requires (GiayToNamHe). The class reads
-- the catalogue itself with its own SQL: Select * from dmGiayTo order by Sap_xep.

-- The documents required for one intake, in catalogue order.
CREATE PROCEDURE STU_GiayToNamHe_Load_List
    @Nam_nhap_hoc int,
    @ID_he int,
    @ID_doi_tuong_ts int
AS
BEGIN
    SELECT g.ID_giay_to, g.Ma_giay_to, g.Ten_giay_to, g.Phai_nop, g.Sap_xep,
           n.Nam_nhap_hoc, n.ID_he, n.ID_doi_tuong_ts
    FROM GiayToNamHe n
    INNER JOIN dmGiayTo g ON g.ID_giay_to = n.ID_giay_to
    WHERE n.Nam_nhap_hoc = @Nam_nhap_hoc AND n.ID_he = @ID_he AND n.ID_doi_tuong_ts = @ID_doi_tuong_ts
    ORDER BY g.Sap_xep, g.ID_giay_to;
END
GO

-- Links one catalogue document to an intake.
CREATE PROCEDURE STU_GiayToNamHe_Insert
    @ID_giay_to int,
    @Nam_nhap_hoc int,
    @ID_he int,
    @ID_doi_tuong_ts int
AS
BEGIN
    INSERT INTO GiayToNamHe (ID_giay_to, Nam_nhap_hoc, ID_he, ID_doi_tuong_ts)
    VALUES (@ID_giay_to, @Nam_nhap_hoc, @ID_he, @ID_doi_tuong_ts);
    SELECT SCOPE_IDENTITY();
END
GO

-- Removes the link that the same four values identify.
CREATE PROCEDURE STU_GiayToNamHe_Delete
    @ID_giay_to int,
    @Nam_nhap_hoc int,
    @ID_he int,
    @ID_doi_tuong_ts int
AS
BEGIN
    DELETE FROM GiayToNamHe
    WHERE ID_giay_to = @ID_giay_to AND Nam_nhap_hoc = @Nam_nhap_hoc AND ID_he = @ID_he AND ID_doi_tuong_ts = @ID_doi_tuong_ts;
    SELECT @@ROWCOUNT;
END
GO

-- A new document goes to the end of the catalogue order (Sap_xep).
CREATE PROCEDURE STU_GiayTo_Insert
    @Ma_giay_to nvarchar(50) = NULL,
    @Ten_giay_to nvarchar(255) = NULL,
    @Phai_nop bit
AS
BEGIN
    INSERT INTO dmGiayTo (Ma_giay_to, Ten_giay_to, Phai_nop, Sap_xep)
    SELECT @Ma_giay_to, @Ten_giay_to, @Phai_nop, ISNULL(MAX(Sap_xep), 0) + 1 FROM dmGiayTo;
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_GiayTo_Update
    @ID_giay_to int,
    @Ma_giay_to nvarchar(50) = NULL,
    @Ten_giay_to nvarchar(255) = NULL,
    @Phai_nop bit
AS
BEGIN
    UPDATE dmGiayTo
    SET Ma_giay_to = @Ma_giay_to, Ten_giay_to = @Ten_giay_to, Phai_nop = @Phai_nop
    WHERE ID_giay_to = @ID_giay_to;
    SELECT @@ROWCOUNT;
END
GO

-- Removes the document and the intakes' links to it; the count is that of the documents removed.
CREATE PROCEDURE STU_GiayTo_Delete
    @ID_giay_to int
AS
BEGIN
    DELETE FROM GiayToNamHe WHERE ID_giay_to = @ID_giay_to;
    DELETE FROM dmGiayTo WHERE ID_giay_to = @ID_giay_to;
    SELECT @@ROWCOUNT;
END
GO
