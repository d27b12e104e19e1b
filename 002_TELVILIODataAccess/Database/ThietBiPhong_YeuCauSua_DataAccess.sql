-- Procedures of ThietBiPhong_YeuCauSua_DataAccess: repair requests for dormitory room equipment
-- (KTX_ThietBiPhong_YeuCauSua).

-- Records the outcome of one request: repaired or not, by which staff member (ID_cb, text; empty
-- means none), when and a note. The web API sends an unset completion date as 0001-01-01, which
-- counts as none, as SQL NULL does. 0 when there is no such request.
CREATE PROCEDURE STU_KTX_ThietBi_Phong_YeuCauSua_CapNhat
    @ID_yeu_cau int,
    @isDa_sua bit,
    @ID_cb nvarchar(20) = NULL,
    @Ngay_hoan_thanh datetime2 = NULL,
    @Ghi_chu nvarchar(500) = NULL
AS
BEGIN
    UPDATE KTX_ThietBiPhong_YeuCauSua
    SET isDa_sua = @isDa_sua,
        ID_cb = CASE WHEN @ID_cb = '' THEN NULL ELSE @ID_cb END,
        Ngay_hoan_thanh = CASE WHEN YEAR(@Ngay_hoan_thanh) = 1 THEN NULL ELSE @Ngay_hoan_thanh END,
        Ghi_chu = @Ghi_chu
    WHERE ID_yeu_cau = @ID_yeu_cau;
    SELECT @@ROWCOUNT;
END
GO

-- The repair requests of one room, newest first, with the item, the student and the staff member.
CREATE PROCEDURE STU_KTX_ThietBi_Phong_YeuCauSua_Load
    @ID_phong_ktx int
AS
BEGIN
    SELECT y.ID_yeu_cau, y.ID_thiet_bi, t.Ten_thiet_bi, y.ID_phong_ktx, y.ID_sv, sv.Ma_sv, sv.Ho_ten,
        y.Noi_dung, y.Ngay_yeu_cau, y.isDa_sua, y.ID_cb, cb.Ho_ten AS Ho_ten_cb, y.Ngay_hoan_thanh, y.Ghi_chu
    FROM KTX_ThietBiPhong_YeuCauSua y
    LEFT JOIN KTX_DanhMucThietBi t ON t.ID_thiet_bi = y.ID_thiet_bi
    LEFT JOIN STU_HoSoSinhVien sv ON sv.ID_sv = y.ID_sv
    LEFT JOIN PLAN_CanBo cb ON cb.ID_cb = y.ID_cb
    WHERE y.ID_phong_ktx = @ID_phong_ktx
    ORDER BY y.Ngay_yeu_cau DESC, y.ID_yeu_cau DESC;
END
GO
