-- Procedures of GiayToNop_DataAccess.vb: the papers (dmGiayTo) that each student handed in, and
-- whether they were returned. A record is one student (ID_sv) and one paper (ID_giay_to).

CREATE PROCEDURE STU_GiayToNop_DaNop_Load_List
    @ID_sv int = NULL
AS
BEGIN
    SELECT n.ID_giay_to_nop, n.ID_sv, n.ID_giay_to, g.Ma_giay_to, g.Ten_giay_to, n.Ban_chinh, n.Ban_sao,
        n.Ghi_chu_nop, n.Da_tra, n.Ngay_tra, n.Ghi_chu_tra
    FROM STU_GiayToNop n
    LEFT JOIN dmGiayTo g ON g.ID_giay_to = n.ID_giay_to
    WHERE n.ID_sv = @ID_sv
    ORDER BY g.Sap_xep, n.ID_giay_to;
END
GO

-- The caller counts the rows: one row when the student has handed in the paper, none otherwise.
CREATE PROCEDURE STU_GiayToNop_CheckExist
    @ID_sv int = NULL,
    @ID_giay_to int
AS
BEGIN
    SELECT ID_giay_to_nop
    FROM STU_GiayToNop
    WHERE ID_sv = @ID_sv AND ID_giay_to = @ID_giay_to;
END
GO

CREATE PROCEDURE STU_GiayToNop_Insert
    @ID_giay_to int,
    @Ghi_chu_nop nvarchar(500) = NULL,
    @Ghi_chu_tra nvarchar(500) = NULL,
    @Da_tra bit,
    @Ngay_tra datetime,
    @Ban_chinh bit,
    @Ban_sao bit,
    @ID_sv int = NULL
AS
BEGIN
    INSERT INTO STU_GiayToNop (ID_sv, ID_giay_to, Ban_chinh, Ban_sao, Ghi_chu_nop, Da_tra, Ngay_tra, Ghi_chu_tra)
    VALUES (@ID_sv, @ID_giay_to, @Ban_chinh, @Ban_sao, @Ghi_chu_nop, @Da_tra, @Ngay_tra, @Ghi_chu_tra);
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_GiayToNop_Update
    @ID_sv int = NULL,
    @ID_giay_to int,
    @Ghi_chu_nop nvarchar(500) = NULL,
    @Ghi_chu_tra nvarchar(500) = NULL,
    @Da_tra bit,
    @Ngay_tra datetime,
    @Ban_chinh bit,
    @Ban_sao bit
AS
BEGIN
    UPDATE STU_GiayToNop
    SET Ghi_chu_nop = @Ghi_chu_nop,
        Ghi_chu_tra = @Ghi_chu_tra,
        Da_tra = @Da_tra,
        Ngay_tra = @Ngay_tra,
        Ban_chinh = @Ban_chinh,
        Ban_sao = @Ban_sao
    WHERE ID_sv = @ID_sv AND ID_giay_to = @ID_giay_to;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_GiayToNop_Delete
    @ID_sv int = NULL,
    @ID_giay_to int
AS
BEGIN
    DELETE FROM STU_GiayToNop WHERE ID_sv = @ID_sv AND ID_giay_to = @ID_giay_to;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_GiayToNop_Delete_All
    @ID_sv int = NULL
AS
BEGIN
    DELETE FROM STU_GiayToNop WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
