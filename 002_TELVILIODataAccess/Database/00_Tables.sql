-- Every table of the database, in plain T-SQL. The files after this one hold the stored procedures,
-- one file per data-access class. Append the tables for other classes below, one batch each.

-- Entry-paper types (GiayToNhapHoc_DataAccess): the papers a new student hands in, per intake year
-- (Nam_nhap_hoc) and ID_he.
CREATE TABLE GiayToNhapHoc (
    Id_giay_to int IDENTITY(1,1) PRIMARY KEY,
    Ma_giay_to nvarchar(50),
    Ten_giay_to nvarchar(255),
    Nam_nhap_hoc int,
    ID_he int
);
GO

-- The admission document catalogue (GiayTo_DataAccess); Sap_xep is the order it is listed in.
CREATE TABLE dmGiayTo (
    ID_giay_to int IDENTITY(1,1) PRIMARY KEY,
    Ma_giay_to nvarchar(50),
    Ten_giay_to nvarchar(255),
    Phai_nop bit NOT NULL DEFAULT 0,
    Sap_xep int
);
GO

-- Which catalogue documents (dmGiayTo) each intake requires: intake year, ID_he, ID_doi_tuong_ts.
CREATE TABLE GiayToNamHe (
    ID_giay_to_nam_he int IDENTITY(1,1) PRIMARY KEY,
    ID_giay_to int NOT NULL,
    Nam_nhap_hoc int NOT NULL,
    ID_he int NOT NULL,
    ID_doi_tuong_ts int NOT NULL
);
GO
