CREATE PROCEDURE STU_XacMinhVanBang_Insert
    @ID_sv int = NULL,
    @Noi_cap nvarchar(200) = NULL,
    @So_hieu nvarchar(50) = NULL,
    @So_vao_so nvarchar(50) = NULL,
    @isDa_xac_minh bit,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ghi_chu nvarchar(500) = NULL,
    @He_dt_vb nvarchar(100) = NULL
AS
BEGIN
    INSERT INTO STU_XacMinhVanBang (ID_sv, Noi_cap, So_hieu, So_vao_so, isDa_xac_minh, File_dinh_kem, Ghi_chu, He_dt_vb)
    VALUES (@ID_sv, @Noi_cap, @So_hieu, @So_vao_so, @isDa_xac_minh, @File_dinh_kem, @Ghi_chu, @He_dt_vb);
    SELECT SCOPE_IDENTITY();
END
GO
CREATE PROCEDURE STU_XacMinhVanBang_Update
    @ID_van_bang int,
    @ID_sv int = NULL,
    @Noi_cap nvarchar(200) = NULL,
    @So_hieu nvarchar(50) = NULL,
    @So_vao_so nvarchar(50) = NULL,
    @isDa_xac_minh bit,
    @File_dinh_kem nvarchar(500) = NULL,
    @Ghi_chu nvarchar(500) = NULL
AS
BEGIN
    -- the training system (He_dt_vb) is set on insert and kept here
    UPDATE STU_XacMinhVanBang
    SET ID_sv = @ID_sv, Noi_cap = @Noi_cap, So_hieu = @So_hieu, So_vao_so = @So_vao_so,
        isDa_xac_minh = @isDa_xac_minh, File_dinh_kem = @File_dinh_kem, Ghi_chu = @Ghi_chu
    WHERE ID_van_bang = @ID_van_bang;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_XacMinhVanBang_Delete
    @ID_van_bang int
AS
BEGIN
    DELETE FROM STU_XacMinhVanBang WHERE ID_van_bang = @ID_van_bang;
    SELECT @@ROWCOUNT;
END
GO
CREATE PROCEDURE STU_XacMinhVanBang_Load
    @ID_lops nvarchar(max) = NULL
AS
BEGIN
    SELECT v.ID_van_bang, v.ID_sv, s.Ma_sv, s.Ho_ten, s.ID_lop, v.Noi_cap, v.So_hieu, v.So_vao_so,
        v.isDa_xac_minh, v.File_dinh_kem, v.Ghi_chu, v.He_dt_vb
    FROM STU_XacMinhVanBang v
    INNER JOIN STU_HoSoSinhVien s ON s.ID_sv = v.ID_sv
    WHERE CONCAT(',', @ID_lops, ',') LIKE CONCAT('%,', s.ID_lop, ',%')
    ORDER BY s.Ma_sv, v.ID_van_bang;
END
GO
