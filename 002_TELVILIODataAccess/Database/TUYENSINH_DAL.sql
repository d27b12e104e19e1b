-- Procedures of TUYENSINH_DAL.vb: admission applications, in STU_HoSoSinhVienTemp (taken at the desk)
-- and STU_HoSoSinhVien (approved). STU_HoSoSinhVienTemp_Insert and STU_ThongTinSinhVien_Report_Load
-- are the ones its Oracle branches call.

-- Highest application code of a year and major: the greatest of the longest codes, so that TS10
-- counts above TS9. NULL when the year and major have none yet.
CREATE PROCEDURE STU_GETMAX_MAHOSO
    @Nam int,
    @Ma_nganh nvarchar(20) = NULL
AS
BEGIN
    SELECT MAX(t.Ma_ho_so) AS Ma_ho_so
    FROM STU_HoSoSinhVienTemp t
    WHERE t.Nam_nhap_hoc = @Nam AND t.Nganh_tuyen_sinh = @Ma_nganh
        AND NOT EXISTS (SELECT 1 FROM STU_HoSoSinhVienTemp u
                        WHERE u.Nam_nhap_hoc = @Nam AND u.Nganh_tuyen_sinh = @Ma_nganh
                            AND LEN(u.Ma_ho_so) > LEN(t.Ma_ho_so));
END
GO

-- Approved applications of a year: the records that STU_XetDuyetHoSo_Insert wrote.
CREATE PROCEDURE STU_DangKyTuyenSinh_LoadHoSoDaDuyet
    @nam int
AS
BEGIN
    SELECT ID_sv, Ma_ho_so, Ho_ten, Ngay_sinh, ID_gioi_tinh, CMND, Dienthoai_canhan, Nganh_tuyen_sinh,
        Khoi_thi, SBD, Tong_diem, ID_he, Nam_nhap_hoc, Ngay_dang_ky, Da_nhap_truong, Dang_ky_hoc, Ghi_chu
    FROM STU_HoSoSinhVien
    WHERE Nam_nhap_hoc = @nam AND Ma_ho_so IS NOT NULL
    ORDER BY Ma_ho_so;
END
GO

-- An approved application, into the main table.
CREATE PROCEDURE STU_XetDuyetHoSo_Insert
    @Ma_ho_so nvarchar(20) = NULL,
    @Ho_ten nvarchar(100) = NULL,
    @ID_gioi_tinh int,
    @Ngay_sinh datetime,
    @Nam_sinh int,
    @ID_tinh_ns int,
    @ID_tinh_tt int,
    @ID_huyen_tt int,
    @Xa_phuong_tt nvarchar(100) = NULL,
    @Thon_xom nvarchar(100) = NULL,
    @So_nha nvarchar(100) = NULL,
    @Dia_chi_tt nvarchar(200) = NULL,
    @CMND nvarchar(50) = NULL,
    @Noi_cap nvarchar(100) = NULL,
    @Ngay_cap datetime,
    @Dienthoai_canhan nvarchar(50) = NULL,
    @Email nvarchar(100) = NULL,
    @ID_khu_vuc_TS int,
    @ID_doi_tuong_TS int,
    @Trinh_do_TN nvarchar(50) = NULL,
    @Ho_ten_cha nvarchar(100) = NULL,
    @Dia_chi_bao_tin nvarchar(200) = NULL,
    @Dienthoai_canhan_cha nvarchar(50) = NULL,
    @Dien_thoai_NR nvarchar(50) = NULL,
    @ID_he int,
    @Khoa nvarchar(20) = NULL,
    @Nganh_tuyen_sinh nvarchar(20) = NULL,
    @Ten_truong_THPT nvarchar(200) = NULL,
    @Diem1 float,
    @Diem2 float,
    @Diem3 float,
    @Tong_diem float,
    @SBD nvarchar(20) = NULL,
    @Khoi_thi nvarchar(20) = NULL,
    @Ngay_dang_ky datetime,
    @Ghi_chu nvarchar(max) = NULL,
    @Nguon_du_lieu nvarchar(50) = NULL,
    @Nam_nhap_hoc int,
    @UserName_tiep_nhan nvarchar(100) = NULL,
    @UserID_tiep_nhan int,
    @Da_nhap_truong bit,
    @Dang_ky_hoc bit,
    @So_bang nvarchar(50) = NULL,
    @ID_khu_vuc_dt int,
    @ID_loai_bang int,
    @ID_truong_tn int,
    @ID_nganh_tn int,
    @Tot_nghiep_nn nvarchar(50) = NULL,
    @ID_he_tn int,
    @Buoi_hoc nvarchar(50) = NULL,
    @Chuc_vu nvarchar(100) = NULL,
    @ID_dan_toc int,
    @ID_quoc_tich int,
    @Hinh_thuc_nop_tien nvarchar(50) = NULL,
    @So_tien int
AS
BEGIN
    INSERT INTO STU_HoSoSinhVien (Ma_ho_so, Ho_ten, ID_gioi_tinh, Ngay_sinh, Nam_sinh, ID_tinh_ns, ID_tinh_tt, ID_huyen_tt,
        Xa_phuong_tt, Thon_xom, So_nha, Dia_chi_tt, CMND, Noi_cap, Ngay_cap, Dienthoai_canhan, Email,
        ID_khu_vuc_TS, ID_doi_tuong_TS, Trinh_do_TN, Ho_ten_cha, Dia_chi_bao_tin, Dienthoai_canhan_cha,
        Dien_thoai_NR, ID_he, Khoa, Nganh_tuyen_sinh, Ten_truong_THPT, Diem1, Diem2, Diem3, Tong_diem, SBD,
        Khoi_thi, Ngay_dang_ky, Ghi_chu, Nguon_du_lieu, Nam_nhap_hoc, UserName_tiep_nhan, UserID_tiep_nhan,
        Da_nhap_truong, Dang_ky_hoc, So_bang, ID_khu_vuc_dt, ID_loai_bang, ID_truong_tn, ID_nganh_tn,
        Tot_nghiep_nn, ID_he_tn, Buoi_hoc, Chuc_vu, ID_dan_toc, ID_quoc_tich, Hinh_thuc_nop_tien, So_tien)
    VALUES (@Ma_ho_so, @Ho_ten, @ID_gioi_tinh, @Ngay_sinh, @Nam_sinh, @ID_tinh_ns, @ID_tinh_tt, @ID_huyen_tt,
        @Xa_phuong_tt, @Thon_xom, @So_nha, @Dia_chi_tt, @CMND, @Noi_cap, @Ngay_cap, @Dienthoai_canhan,
        @Email, @ID_khu_vuc_TS, @ID_doi_tuong_TS, @Trinh_do_TN, @Ho_ten_cha, @Dia_chi_bao_tin,
        @Dienthoai_canhan_cha, @Dien_thoai_NR, @ID_he, @Khoa, @Nganh_tuyen_sinh, @Ten_truong_THPT, @Diem1,
        @Diem2, @Diem3, @Tong_diem, @SBD, @Khoi_thi, @Ngay_dang_ky, @Ghi_chu, @Nguon_du_lieu, @Nam_nhap_hoc,
        @UserName_tiep_nhan, @UserID_tiep_nhan, @Da_nhap_truong, @Dang_ky_hoc, @So_bang, @ID_khu_vuc_dt,
        @ID_loai_bang, @ID_truong_tn, @ID_nganh_tn, @Tot_nghiep_nn, @ID_he_tn, @Buoi_hoc, @Chuc_vu,
        @ID_dan_toc, @ID_quoc_tich, @Hinh_thuc_nop_tien, @So_tien);
    SELECT SCOPE_IDENTITY();
END
GO

-- @Nam_tuyen_sinh is the intake year: it is stored as Nam_nhap_hoc.
CREATE PROCEDURE STU_DangKyTuyenSinh_HoSoTemp_Insert
    @Ma_ho_so nvarchar(20) = NULL,
    @UserName_tiep_nhan nvarchar(100) = NULL,
    @Ho_ten nvarchar(100) = NULL,
    @Ngay_sinh datetime,
    @Nguon_du_lieu nvarchar(50) = NULL,
    @Nam_tuyen_sinh int,
    @ID_gioi_tinh int,
    @ID_tinh_ns int,
    @Dia_chi_tt nvarchar(200) = NULL,
    @Xa_phuong_tt nvarchar(100) = NULL,
    @ID_huyen_tt int,
    @ID_tinh_tt int,
    @Dien_thoai_NR nvarchar(50) = NULL,
    @Dienthoai_canhan nvarchar(50) = NULL,
    @Diem1 float,
    @Diem2 float,
    @Diem3 float,
    @Tong_diem float,
    @SBD nvarchar(20) = NULL,
    @Khoi_thi nvarchar(20) = NULL,
    @Nganh_tuyen_sinh nvarchar(20) = NULL,
    @ID_Chuyen_nganh int,
    @UserID int,
    @UserID_tiep_nhan int,
    @CMND nvarchar(50) = NULL,
    @Noi_cap nvarchar(100) = NULL,
    @Ngay_cap datetime,
    @Email nvarchar(100) = NULL,
    @Mon1 nvarchar(20) = NULL,
    @Mon2 nvarchar(20) = NULL,
    @Mon3 nvarchar(20) = NULL,
    @Ten_truong_THPT nvarchar(200) = NULL,
    @Dia_chi_THPT nvarchar(200) = NULL,
    @Ten_truong_THCS nvarchar(200) = NULL,
    @Dia_chi_THCS nvarchar(200) = NULL,
    @Ho_ten_cha nvarchar(100) = NULL,
    @Dia_chi_bao_tin nvarchar(200) = NULL,
    @ID_he int,
    @Dienthoai_canhan_cha nvarchar(50) = NULL,
    @Ngay_dang_ky datetime,
    @Ghi_chu nvarchar(max) = NULL,
    @Da_nhap_truong bit
AS
BEGIN
    INSERT INTO STU_HoSoSinhVienTemp (Ma_ho_so, UserName_tiep_nhan, Ho_ten, Ngay_sinh, Nguon_du_lieu, Nam_nhap_hoc, ID_gioi_tinh,
        ID_tinh_ns, Dia_chi_tt, Xa_phuong_tt, ID_huyen_tt, ID_tinh_tt, Dien_thoai_NR, Dienthoai_canhan,
        Diem1, Diem2, Diem3, Tong_diem, SBD, Khoi_thi, Nganh_tuyen_sinh, ID_Chuyen_nganh, UserID,
        UserID_tiep_nhan, CMND, Noi_cap, Ngay_cap, Email, Mon1, Mon2, Mon3, Ten_truong_THPT, Dia_chi_THPT,
        Ten_truong_THCS, Dia_chi_THCS, Ho_ten_cha, Dia_chi_bao_tin, ID_he, Dienthoai_canhan_cha,
        Ngay_dang_ky, Ghi_chu, Da_nhap_truong)
    VALUES (@Ma_ho_so, @UserName_tiep_nhan, @Ho_ten, @Ngay_sinh, @Nguon_du_lieu, @Nam_tuyen_sinh, @ID_gioi_tinh,
        @ID_tinh_ns, @Dia_chi_tt, @Xa_phuong_tt, @ID_huyen_tt, @ID_tinh_tt, @Dien_thoai_NR,
        @Dienthoai_canhan, @Diem1, @Diem2, @Diem3, @Tong_diem, @SBD, @Khoi_thi, @Nganh_tuyen_sinh,
        @ID_Chuyen_nganh, @UserID, @UserID_tiep_nhan, @CMND, @Noi_cap, @Ngay_cap, @Email, @Mon1, @Mon2,
        @Mon3, @Ten_truong_THPT, @Dia_chi_THPT, @Ten_truong_THCS, @Dia_chi_THCS, @Ho_ten_cha,
        @Dia_chi_bao_tin, @ID_he, @Dienthoai_canhan_cha, @Ngay_dang_ky, @Ghi_chu, @Da_nhap_truong);
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_DangKyTuyenSinh_HoSoTemp_Insert_TiepNhan
    @Ma_ho_so nvarchar(20) = NULL,
    @Ho_ten nvarchar(100) = NULL,
    @ID_gioi_tinh int,
    @Ngay_sinh datetime,
    @Nam_sinh int,
    @ID_tinh_ns int,
    @ID_tinh_tt int,
    @ID_huyen_tt int,
    @Xa_phuong_tt nvarchar(100) = NULL,
    @Thon_xom nvarchar(100) = NULL,
    @So_nha nvarchar(100) = NULL,
    @Dia_chi_tt nvarchar(200) = NULL,
    @CMND nvarchar(50) = NULL,
    @Noi_cap nvarchar(100) = NULL,
    @Ngay_cap datetime,
    @Dienthoai_canhan nvarchar(50) = NULL,
    @Email nvarchar(100) = NULL,
    @ID_khu_vuc_TS int,
    @ID_doi_tuong_TS int,
    @Trinh_do_TN nvarchar(50) = NULL,
    @Ho_ten_cha nvarchar(100) = NULL,
    @Dia_chi_bao_tin nvarchar(200) = NULL,
    @Dienthoai_canhan_cha nvarchar(50) = NULL,
    @Dien_thoai_NR nvarchar(50) = NULL,
    @ID_he int,
    @Khoa nvarchar(20) = NULL,
    @Nganh_tuyen_sinh nvarchar(20) = NULL,
    @Ten_truong_THPT nvarchar(200) = NULL,
    @Diem1 float,
    @Diem2 float,
    @Diem3 float,
    @Tong_diem float,
    @SBD nvarchar(20) = NULL,
    @Khoi_thi nvarchar(20) = NULL,
    @Ngay_dang_ky datetime,
    @Ghi_chu nvarchar(max) = NULL,
    @Nguon_du_lieu nvarchar(50) = NULL,
    @Nam_nhap_hoc int,
    @UserName_tiep_nhan nvarchar(100) = NULL,
    @UserID_tiep_nhan int,
    @Da_nhap_truong bit,
    @So_bang nvarchar(50) = NULL,
    @ID_khu_vuc_dt int,
    @ID_loai_bang int,
    @ID_truong_tn int,
    @ID_nganh_tn int,
    @Dang_ky_hoc bit,
    @Tot_nghiep_nn nvarchar(50) = NULL,
    @ID_he_tn int,
    @Buoi_hoc nvarchar(50) = NULL,
    @Chuc_vu nvarchar(100) = NULL,
    @ID_quoc_tich int,
    @ID_dan_toc int,
    @Hinh_thuc_nop_tien nvarchar(50) = NULL,
    @So_tien int
AS
BEGIN
    INSERT INTO STU_HoSoSinhVienTemp (Ma_ho_so, Ho_ten, ID_gioi_tinh, Ngay_sinh, Nam_sinh, ID_tinh_ns, ID_tinh_tt, ID_huyen_tt,
        Xa_phuong_tt, Thon_xom, So_nha, Dia_chi_tt, CMND, Noi_cap, Ngay_cap, Dienthoai_canhan, Email,
        ID_khu_vuc_TS, ID_doi_tuong_TS, Trinh_do_TN, Ho_ten_cha, Dia_chi_bao_tin, Dienthoai_canhan_cha,
        Dien_thoai_NR, ID_he, Khoa, Nganh_tuyen_sinh, Ten_truong_THPT, Diem1, Diem2, Diem3, Tong_diem, SBD,
        Khoi_thi, Ngay_dang_ky, Ghi_chu, Nguon_du_lieu, Nam_nhap_hoc, UserName_tiep_nhan, UserID_tiep_nhan,
        Da_nhap_truong, So_bang, ID_khu_vuc_dt, ID_loai_bang, ID_truong_tn, ID_nganh_tn, Dang_ky_hoc,
        Tot_nghiep_nn, ID_he_tn, Buoi_hoc, Chuc_vu, ID_quoc_tich, ID_dan_toc, Hinh_thuc_nop_tien, So_tien)
    VALUES (@Ma_ho_so, @Ho_ten, @ID_gioi_tinh, @Ngay_sinh, @Nam_sinh, @ID_tinh_ns, @ID_tinh_tt, @ID_huyen_tt,
        @Xa_phuong_tt, @Thon_xom, @So_nha, @Dia_chi_tt, @CMND, @Noi_cap, @Ngay_cap, @Dienthoai_canhan,
        @Email, @ID_khu_vuc_TS, @ID_doi_tuong_TS, @Trinh_do_TN, @Ho_ten_cha, @Dia_chi_bao_tin,
        @Dienthoai_canhan_cha, @Dien_thoai_NR, @ID_he, @Khoa, @Nganh_tuyen_sinh, @Ten_truong_THPT, @Diem1,
        @Diem2, @Diem3, @Tong_diem, @SBD, @Khoi_thi, @Ngay_dang_ky, @Ghi_chu, @Nguon_du_lieu, @Nam_nhap_hoc,
        @UserName_tiep_nhan, @UserID_tiep_nhan, @Da_nhap_truong, @So_bang, @ID_khu_vuc_dt, @ID_loai_bang,
        @ID_truong_tn, @ID_nganh_tn, @Dang_ky_hoc, @Tot_nghiep_nn, @ID_he_tn, @Buoi_hoc, @Chuc_vu,
        @ID_quoc_tich, @ID_dan_toc, @Hinh_thuc_nop_tien, @So_tien);
    SELECT SCOPE_IDENTITY();
END
GO

-- Called by the Oracle branch of Insert_HoSoTemp_TuyenSinh.
CREATE PROCEDURE STU_HoSoSinhVienTemp_Insert
    @Anh varbinary(max) = NULL,
    @Ma_sv nvarchar(20) = NULL,
    @Ho_ten nvarchar(100) = NULL,
    @Ngay_sinh datetime,
    @ID_gioi_tinh int,
    @ID_dan_toc int,
    @ID_quoc_tich int,
    @Ton_giao nvarchar(100) = NULL,
    @ID_thanh_phan_xuat_than int,
    @Ngay_vao_doan datetime,
    @Ngay_vao_dang datetime,
    @Que_quan nvarchar(200) = NULL,
    @ID_tinh_ns int,
    @Dia_chi_tt nvarchar(200) = NULL,
    @Xa_phuong_tt nvarchar(100) = NULL,
    @ID_huyen_tt int,
    @ID_tinh_tt int,
    @ID_doi_tuong_TC int,
    @ID_doi_tuong_TS int,
    @Dien_thoai_NR nvarchar(50) = NULL,
    @ID_nhom_doi_tuong int,
    @Dia_chi_bao_tin nvarchar(200) = NULL,
    @ID_khu_vuc_TS int,
    @Doi_tuong_du_thi nvarchar(50) = NULL,
    @Diem1 float,
    @Diem2 float,
    @Diem3 float,
    @Diem4 float,
    @Tong_diem float,
    @SBD nvarchar(20) = NULL,
    @Nganh_tuyen_sinh nvarchar(20) = NULL,
    @Khoi_thi nvarchar(20) = NULL,
    @Xep_loai_hoc_tap nvarchar(50) = NULL,
    @Xep_loai_hanh_kiem nvarchar(50) = NULL,
    @Xep_loai_tot_nghiep nvarchar(50) = NULL,
    @Nam_tot_nghiep int,
    @Diem_thuong float,
    @Ly_do_thuong_diem nvarchar(max) = NULL,
    @Khen_thuong_ky_luat nvarchar(max) = NULL,
    @Qua_trinh_HT_LD nvarchar(max) = NULL,
    @Ho_ten_cha nvarchar(100) = NULL,
    @ID_quoc_tich_cha int,
    @ID_dan_toc_cha int,
    @Ton_giao_cha nvarchar(100) = NULL,
    @Ho_khau_TT_cha nvarchar(200) = NULL,
    @Hoat_dong_XH_CT_cha nvarchar(max) = NULL,
    @Ho_ten_me nvarchar(100) = NULL,
    @ID_quoc_tich_me int,
    @ID_dan_toc_me int,
    @Ton_giao_me nvarchar(100) = NULL,
    @Ho_khau_TT_me nvarchar(200) = NULL,
    @Hoat_dong_XH_CT_me nvarchar(max) = NULL,
    @Ho_ten_vo_chong nvarchar(100) = NULL,
    @ID_quoc_tich_vo_chong int,
    @ID_dan_toc_vo_chong int,
    @Ton_giao_vo_chong nvarchar(100) = NULL,
    @Ho_khau_TT_vo_chong nvarchar(200) = NULL,
    @Hoat_dong_XH_CT_vo_chong nvarchar(max) = NULL,
    @Ho_ten_nghe_nghiep_anh_em nvarchar(max) = NULL,
    @Dang_ky_hoc bit,
    @Hoten_Order nvarchar(100) = NULL,
    @Chuyen_nganh_dang_ky nvarchar(100) = NULL,
    @Lop nvarchar(100) = NULL,
    @Ngoai_ngu nvarchar(100) = NULL,
    @UserID int,
    @UserName_tiep_nhan nvarchar(100) = NULL,
    @UserID_tiep_nhan int,
    @Ngay_nhap_hoc datetime,
    @CMND nvarchar(50) = NULL,
    @Dienthoai_canhan nvarchar(50) = NULL,
    @Email nvarchar(100) = NULL,
    @NoiO_hiennay nvarchar(200) = NULL,
    @Namsinh_cha int,
    @Namsinh_me int,
    @Noi_cap nvarchar(100) = NULL,
    @Ngay_cap datetime,
    @IDCard int
AS
BEGIN
    INSERT INTO STU_HoSoSinhVienTemp (Anh, Ma_sv, Ho_ten, Ngay_sinh, ID_gioi_tinh, ID_dan_toc, ID_quoc_tich, Ton_giao,
        ID_thanh_phan_xuat_than, Ngay_vao_doan, Ngay_vao_dang, Que_quan, ID_tinh_ns, Dia_chi_tt,
        Xa_phuong_tt, ID_huyen_tt, ID_tinh_tt, ID_doi_tuong_TC, ID_doi_tuong_TS, Dien_thoai_NR,
        ID_nhom_doi_tuong, Dia_chi_bao_tin, ID_khu_vuc_TS, Doi_tuong_du_thi, Diem1, Diem2, Diem3, Diem4,
        Tong_diem, SBD, Nganh_tuyen_sinh, Khoi_thi, Xep_loai_hoc_tap, Xep_loai_hanh_kiem,
        Xep_loai_tot_nghiep, Nam_tot_nghiep, Diem_thuong, Ly_do_thuong_diem, Khen_thuong_ky_luat,
        Qua_trinh_HT_LD, Ho_ten_cha, ID_quoc_tich_cha, ID_dan_toc_cha, Ton_giao_cha, Ho_khau_TT_cha,
        Hoat_dong_XH_CT_cha, Ho_ten_me, ID_quoc_tich_me, ID_dan_toc_me, Ton_giao_me, Ho_khau_TT_me,
        Hoat_dong_XH_CT_me, Ho_ten_vo_chong, ID_quoc_tich_vo_chong, ID_dan_toc_vo_chong, Ton_giao_vo_chong,
        Ho_khau_TT_vo_chong, Hoat_dong_XH_CT_vo_chong, Ho_ten_nghe_nghiep_anh_em, Dang_ky_hoc, Hoten_Order,
        Chuyen_nganh_dang_ky, Lop, Ngoai_ngu, UserID, UserName_tiep_nhan, UserID_tiep_nhan, Ngay_nhap_hoc,
        CMND, Dienthoai_canhan, Email, NoiO_hiennay, Namsinh_cha, Namsinh_me, Noi_cap, Ngay_cap, IDCard)
    VALUES (@Anh, @Ma_sv, @Ho_ten, @Ngay_sinh, @ID_gioi_tinh, @ID_dan_toc, @ID_quoc_tich, @Ton_giao,
        @ID_thanh_phan_xuat_than, @Ngay_vao_doan, @Ngay_vao_dang, @Que_quan, @ID_tinh_ns, @Dia_chi_tt,
        @Xa_phuong_tt, @ID_huyen_tt, @ID_tinh_tt, @ID_doi_tuong_TC, @ID_doi_tuong_TS, @Dien_thoai_NR,
        @ID_nhom_doi_tuong, @Dia_chi_bao_tin, @ID_khu_vuc_TS, @Doi_tuong_du_thi, @Diem1, @Diem2, @Diem3,
        @Diem4, @Tong_diem, @SBD, @Nganh_tuyen_sinh, @Khoi_thi, @Xep_loai_hoc_tap, @Xep_loai_hanh_kiem,
        @Xep_loai_tot_nghiep, @Nam_tot_nghiep, @Diem_thuong, @Ly_do_thuong_diem, @Khen_thuong_ky_luat,
        @Qua_trinh_HT_LD, @Ho_ten_cha, @ID_quoc_tich_cha, @ID_dan_toc_cha, @Ton_giao_cha, @Ho_khau_TT_cha,
        @Hoat_dong_XH_CT_cha, @Ho_ten_me, @ID_quoc_tich_me, @ID_dan_toc_me, @Ton_giao_me, @Ho_khau_TT_me,
        @Hoat_dong_XH_CT_me, @Ho_ten_vo_chong, @ID_quoc_tich_vo_chong, @ID_dan_toc_vo_chong,
        @Ton_giao_vo_chong, @Ho_khau_TT_vo_chong, @Hoat_dong_XH_CT_vo_chong, @Ho_ten_nghe_nghiep_anh_em,
        @Dang_ky_hoc, @Hoten_Order, @Chuyen_nganh_dang_ky, @Lop, @Ngoai_ngu, @UserID, @UserName_tiep_nhan,
        @UserID_tiep_nhan, @Ngay_nhap_hoc, @CMND, @Dienthoai_canhan, @Email, @NoiO_hiennay, @Namsinh_cha,
        @Namsinh_me, @Noi_cap, @Ngay_cap, @IDCard);
    SELECT SCOPE_IDENTITY();
END
GO

CREATE PROCEDURE STU_HoSoSinhVienTemp_TiepNhan_Update
    @Ma_ho_so nvarchar(20) = NULL,
    @Ho_ten nvarchar(100) = NULL,
    @ID_gioi_tinh int,
    @Ngay_sinh datetime,
    @Nam_sinh int,
    @ID_tinh_ns int,
    @ID_tinh_tt int,
    @ID_huyen_tt int,
    @Xa_phuong_tt nvarchar(100) = NULL,
    @Thon_xom nvarchar(100) = NULL,
    @So_nha nvarchar(100) = NULL,
    @Dia_chi_tt nvarchar(200) = NULL,
    @CMND nvarchar(50) = NULL,
    @Noi_cap nvarchar(100) = NULL,
    @Ngay_cap datetime,
    @Dienthoai_canhan nvarchar(50) = NULL,
    @Email nvarchar(100) = NULL,
    @ID_khu_vuc_TS int,
    @ID_doi_tuong_TS int,
    @Trinh_do_TN nvarchar(50) = NULL,
    @Ho_ten_cha nvarchar(100) = NULL,
    @Dia_chi_bao_tin nvarchar(200) = NULL,
    @Dienthoai_canhan_cha nvarchar(50) = NULL,
    @Dien_thoai_NR nvarchar(50) = NULL,
    @ID_he int,
    @Khoa nvarchar(20) = NULL,
    @Nganh_tuyen_sinh nvarchar(20) = NULL,
    @Ten_truong_THPT nvarchar(200) = NULL,
    @Diem1 float,
    @Diem2 float,
    @Diem3 float,
    @Tong_diem float,
    @SBD nvarchar(20) = NULL,
    @Khoi_thi nvarchar(20) = NULL,
    @Ngay_dang_ky datetime,
    @Ghi_chu nvarchar(max) = NULL,
    @Nguon_du_lieu nvarchar(50) = NULL,
    @Nam_nhap_hoc int,
    @UserName_tiep_nhan nvarchar(100) = NULL,
    @UserID_tiep_nhan int,
    @Da_nhap_truong bit,
    @Dang_ky_hoc bit,
    @ID_sv int,
    @So_bang nvarchar(50) = NULL,
    @ID_khu_vuc_dt int,
    @ID_loai_bang int,
    @ID_truong_tn int,
    @ID_nganh_tn int,
    @Tot_nghiep_nn nvarchar(50) = NULL,
    @ID_he_tn int,
    @Buoi_hoc nvarchar(50) = NULL,
    @Chuc_vu nvarchar(100) = NULL,
    @ID_quoc_tich int,
    @ID_dan_toc int,
    @Hinh_thuc_nop_tien nvarchar(50) = NULL,
    @So_tien int
AS
BEGIN
    UPDATE STU_HoSoSinhVienTemp
    SET Ma_ho_so = @Ma_ho_so,
        Ho_ten = @Ho_ten,
        ID_gioi_tinh = @ID_gioi_tinh,
        Ngay_sinh = @Ngay_sinh,
        Nam_sinh = @Nam_sinh,
        ID_tinh_ns = @ID_tinh_ns,
        ID_tinh_tt = @ID_tinh_tt,
        ID_huyen_tt = @ID_huyen_tt,
        Xa_phuong_tt = @Xa_phuong_tt,
        Thon_xom = @Thon_xom,
        So_nha = @So_nha,
        Dia_chi_tt = @Dia_chi_tt,
        CMND = @CMND,
        Noi_cap = @Noi_cap,
        Ngay_cap = @Ngay_cap,
        Dienthoai_canhan = @Dienthoai_canhan,
        Email = @Email,
        ID_khu_vuc_TS = @ID_khu_vuc_TS,
        ID_doi_tuong_TS = @ID_doi_tuong_TS,
        Trinh_do_TN = @Trinh_do_TN,
        Ho_ten_cha = @Ho_ten_cha,
        Dia_chi_bao_tin = @Dia_chi_bao_tin,
        Dienthoai_canhan_cha = @Dienthoai_canhan_cha,
        Dien_thoai_NR = @Dien_thoai_NR,
        ID_he = @ID_he,
        Khoa = @Khoa,
        Nganh_tuyen_sinh = @Nganh_tuyen_sinh,
        Ten_truong_THPT = @Ten_truong_THPT,
        Diem1 = @Diem1,
        Diem2 = @Diem2,
        Diem3 = @Diem3,
        Tong_diem = @Tong_diem,
        SBD = @SBD,
        Khoi_thi = @Khoi_thi,
        Ngay_dang_ky = @Ngay_dang_ky,
        Ghi_chu = @Ghi_chu,
        Nguon_du_lieu = @Nguon_du_lieu,
        Nam_nhap_hoc = @Nam_nhap_hoc,
        UserName_tiep_nhan = @UserName_tiep_nhan,
        UserID_tiep_nhan = @UserID_tiep_nhan,
        Da_nhap_truong = @Da_nhap_truong,
        Dang_ky_hoc = @Dang_ky_hoc,
        So_bang = @So_bang,
        ID_khu_vuc_dt = @ID_khu_vuc_dt,
        ID_loai_bang = @ID_loai_bang,
        ID_truong_tn = @ID_truong_tn,
        ID_nganh_tn = @ID_nganh_tn,
        Tot_nghiep_nn = @Tot_nghiep_nn,
        ID_he_tn = @ID_he_tn,
        Buoi_hoc = @Buoi_hoc,
        Chuc_vu = @Chuc_vu,
        ID_quoc_tich = @ID_quoc_tich,
        ID_dan_toc = @ID_dan_toc,
        Hinh_thuc_nop_tien = @Hinh_thuc_nop_tien,
        So_tien = @So_tien
    WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_HoSoSinhVienTemp_Delete
    @ID_sv int
AS
BEGIN
    DELETE FROM STU_HoSoSinhVienTemp WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_HoSoSinhVien_Delete
    @ID_sv int
AS
BEGIN
    DELETE FROM STU_HoSoSinhVien WHERE ID_sv = @ID_sv;
    SELECT @@ROWCOUNT;
END
GO

-- Removes the approved record of an application code.
CREATE PROCEDURE STU_MaHoSoSinhVien_Delete
    @Ma_ho_so nvarchar(20) = NULL
AS
BEGIN
    DELETE FROM STU_HoSoSinhVien WHERE Ma_ho_so = @Ma_ho_so;
    SELECT @@ROWCOUNT;
END
GO

CREATE PROCEDURE STU_ThongTinSinhVien_Temp_Load
    @ID_sv int
AS
BEGIN
    SELECT * FROM STU_HoSoSinhVienTemp WHERE ID_sv = @ID_sv;
END
GO

-- Called by the Oracle branch of Load_HoSo_SinhVien: the approved record.
CREATE PROCEDURE STU_ThongTinSinhVien_Report_Load
    @ID_sv int
AS
BEGIN
    SELECT * FROM STU_HoSoSinhVien WHERE ID_sv = @ID_sv;
END
GO

-- A year's applications (also the list of Load_HoSo_TuyenSinh_TrungTuyen).
CREATE PROCEDURE STU_DangKyTuyenSinh_HoSo_Load_List
    @Nam int
AS
BEGIN
    SELECT ID_sv, Ma_ho_so, Ho_ten, Ngay_sinh, ID_gioi_tinh, CMND, Dienthoai_canhan, Nganh_tuyen_sinh,
        Khoi_thi, SBD, Tong_diem, ID_he, Nam_nhap_hoc, Ngay_dang_ky, Da_nhap_truong, Dang_ky_hoc, Ghi_chu
    FROM STU_HoSoSinhVienTemp
    WHERE Nam_nhap_hoc = @Nam
    ORDER BY Ma_ho_so;
END
GO

-- A year's applications with their subjects and scores, highest total first.
CREATE PROCEDURE STU_DangKyTuyenSinh_HoSo_Load_Diem
    @Nam int
AS
BEGIN
    SELECT ID_sv, Ma_ho_so, Ho_ten, Ngay_sinh, SBD, Khoi_thi, Nganh_tuyen_sinh,
        Mon1, Diem1, Mon2, Diem2, Mon3, Diem3, Tong_diem
    FROM STU_HoSoSinhVienTemp
    WHERE Nam_nhap_hoc = @Nam
    ORDER BY Tong_diem DESC, Ma_ho_so;
END
GO
