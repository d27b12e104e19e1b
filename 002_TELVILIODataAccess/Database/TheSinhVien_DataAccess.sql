CREATE PROCEDURE STU_TheSinhVien_LoadDanhSach
    @ID_lop int
AS
BEGIN
    -- every student of the class, with the card when there is one
    SELECT s.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, t.ID_the_sv, t.Ngay_cap_the_sv,
        t.Xin_cap_lai_the_sv, t.Ngay_xin_cap_lai_the_sv
    FROM STU_HoSoSinhVien s
    LEFT JOIN STU_TheSinhVien t ON t.ID_sv = s.ID_sv
    WHERE s.ID_lop = @ID_lop
    ORDER BY s.Ma_sv;
END
GO
CREATE PROCEDURE STU_TheSinhVien_ThemMoi
    @ID_sv int
AS
BEGIN
    -- one card per student: a student who has one gets no second (answer 0)
    INSERT INTO STU_TheSinhVien (ID_sv, Ngay_cap_the_sv, Xin_cap_lai_the_sv)
    SELECT @ID_sv, GETDATE(), 0
    WHERE EXISTS (SELECT 1 FROM STU_HoSoSinhVien WHERE ID_sv = @ID_sv)
        AND NOT EXISTS (SELECT 1 FROM STU_TheSinhVien WHERE ID_sv = @ID_sv);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE STU_TheSinhVien_XoaThe
    @ID_the_sv int
AS
BEGIN
    DELETE FROM STU_TheSinhVien WHERE ID_the_sv = @ID_the_sv;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_TheSinhVien_XinCapLai
    @ID_sv int
AS
BEGIN
    UPDATE STU_TheSinhVien
    SET Xin_cap_lai_the_sv = 1, Ngay_xin_cap_lai_the_sv = GETDATE()
    WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO
