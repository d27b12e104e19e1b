-- Procedures of DanhMucThietBiPhong_DataAccess: which catalogue items (KTX_DanhMucThietBi) a
-- dormitory room holds, with quantity and unit price (KTX_DanhMuc_ThietBi_Phong).

-- The catalogue items that the room does not hold yet.
CREATE PROCEDURE STU_KTX_DanhMucThietBi_Not_Exists_Phong
    @ID_phong_ktx int
AS
BEGIN
    SELECT t.ID_thiet_bi, t.Ma_thiet_bi, t.Ten_thiet_bi
    FROM KTX_DanhMucThietBi t
    WHERE NOT EXISTS (SELECT 1 FROM KTX_DanhMuc_ThietBi_Phong x
                      WHERE x.ID_thiet_bi = t.ID_thiet_bi AND x.ID_phong_ktx = @ID_phong_ktx)
    ORDER BY t.Ma_thiet_bi;
END
GO

-- The items that the room holds (the caller sends the room id as text).
CREATE PROCEDURE STU_KTX_DanhMucThietBi_Exists_Phong
    @ID_phong_ktx int = NULL
AS
BEGIN
    SELECT x.ID_thiet_bi_phong, x.ID_thiet_bi, t.Ma_thiet_bi, t.Ten_thiet_bi, x.ID_phong_ktx, x.So_luong, x.Don_gia
    FROM KTX_DanhMuc_ThietBi_Phong x
    JOIN KTX_DanhMucThietBi t ON t.ID_thiet_bi = x.ID_thiet_bi
    WHERE x.ID_phong_ktx = @ID_phong_ktx
    ORDER BY t.Ma_thiet_bi;
END
GO

-- Removes every item of the room; the number removed.
CREATE PROCEDURE STU_KTX_DanhMuc_ThietBi_Phong_Delete
    @ID_phong_ktx int
AS
BEGIN
    DELETE FROM KTX_DanhMuc_ThietBi_Phong WHERE ID_phong_ktx = @ID_phong_ktx;
    SELECT @@ROWCOUNT;
END
GO

-- Adds one item to the room: the new id, or 0 when the room already holds that item.
CREATE PROCEDURE STU_KTX_DanhMuc_ThietBi_Phong_Insert
    @ID_thiet_bi int,
    @ID_phong_ktx int,
    @So_luong int,
    @Don_gia int
AS
BEGIN
    INSERT INTO KTX_DanhMuc_ThietBi_Phong (ID_thiet_bi, ID_phong_ktx, So_luong, Don_gia)
    SELECT @ID_thiet_bi, @ID_phong_ktx, @So_luong, @Don_gia
    WHERE NOT EXISTS (SELECT 1 FROM KTX_DanhMuc_ThietBi_Phong
                      WHERE ID_thiet_bi = @ID_thiet_bi AND ID_phong_ktx = @ID_phong_ktx);
    SELECT SCOPE_IDENTITY();
END
GO
