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
-- DanhSachHoiThaoCapTruong_DataAccess.vb, DanhSachHoiThaoCapKhoa_DataAccess.vb, BaoVeDeCuong_HoiDong_DataAccess.vb, BaoVeDeCuong_DanhGia_DataAccess.vb
CREATE TABLE STU_HoSoSinhVien (
    ID_sv int IDENTITY(1,1) PRIMARY KEY,
    Ma_sv nvarchar(20),
    Ho_ten nvarchar(100),
    ID_lop int,
    Nam_nhap_hoc int,
    Ma_ho_so nvarchar(20),
    ID_gioi_tinh int,
    Ngay_sinh datetime,
    Nam_sinh int,
    ID_tinh_ns int,
    ID_tinh_tt int,
    ID_huyen_tt int,
    Xa_phuong_tt nvarchar(100),
    Thon_xom nvarchar(100),
    So_nha nvarchar(100),
    Dia_chi_tt nvarchar(200),
    CMND nvarchar(50),
    Noi_cap nvarchar(100),
    Ngay_cap datetime,
    Dienthoai_canhan nvarchar(50),
    Email nvarchar(100),
    ID_khu_vuc_TS int,
    ID_doi_tuong_TS int,
    Trinh_do_TN nvarchar(50),
    Ho_ten_cha nvarchar(100),
    Dia_chi_bao_tin nvarchar(200),
    Dienthoai_canhan_cha nvarchar(50),
    Dien_thoai_NR nvarchar(50),
    ID_he int,
    Khoa nvarchar(20),
    Nganh_tuyen_sinh nvarchar(20),
    Ten_truong_THPT nvarchar(200),
    Diem1 float,
    Diem2 float,
    Diem3 float,
    Tong_diem float,
    SBD nvarchar(20),
    Khoi_thi nvarchar(20),
    Ngay_dang_ky datetime,
    Ghi_chu nvarchar(max),
    Nguon_du_lieu nvarchar(50),
    UserName_tiep_nhan nvarchar(100),
    UserID_tiep_nhan int,
    Da_nhap_truong bit,
    Dang_ky_hoc bit,
    So_bang nvarchar(50),
    ID_khu_vuc_dt int,
    ID_loai_bang int,
    ID_truong_tn int,
    ID_nganh_tn int,
    Tot_nghiep_nn nvarchar(50),
    ID_he_tn int,
    Buoi_hoc nvarchar(50),
    Chuc_vu nvarchar(100),
    ID_dan_toc int,
    ID_quoc_tich int,
    Hinh_thuc_nop_tien nvarchar(50),
    So_tien int,
    ID_chuyen_nganh int,
    Facebook nvarchar(200),
    SV_ngoai_tinh bit,
    Ngay_nhap_hoc datetime,
    Lop nvarchar(100)
);
GO
CREATE TABLE STU_Lop (
    ID_lop int IDENTITY(1,1) PRIMARY KEY,
    Ten_lop nvarchar(100),
    ID_he int,
    ID_khoa int,
    Khoa_hoc int,
    ID_chuyen_nganh int
);
GO
CREATE TABLE PLAN_CanBo (
    ID_cb int IDENTITY(1,1) PRIMARY KEY,
    Ma_cb nvarchar(20),
    Ho_ten nvarchar(100)
);
GO
CREATE TABLE SDH_DeTai (
    ID_de_tai int IDENTITY(1,1) PRIMARY KEY,
    Ten_de_tai nvarchar(500),
    ID_sv int,
    Ma_de_tai nvarchar(50),
    ID_cb_1 int,
    ID_cb_2 int,
    Nam int,
    Dot_bao_ve int,
    Da_hoan_thanh bit,
    Muc_tieu_de_tai nvarchar(max),
    Noi_dung nvarchar(max)
);
GO
CREATE TABLE SDH_DanhSachHoiThaoCapTruong (
    ID_hoi_thao int IDENTITY(1,1) PRIMARY KEY,
    ID_de_tai int,
    Lan int,
    Thoi_gian datetime,
    Ten_hoi_thao nvarchar(500),
    Danh_gia int
);
GO
CREATE TABLE SDH_DanhSachHoiThaoCapTruongChiTiet (
    ID_hoi_thao_chi_tiet int IDENTITY(1,1) PRIMARY KEY,
    ID_hoi_thao int,
    ID_chuc_danh int,
    IsVang_mat bit,
    Ma_cb nvarchar(20)
);
GO
CREATE TABLE SDH_DanhSachHoiThaoCapKhoa (
    ID_hoi_thao int IDENTITY(1,1) PRIMARY KEY,
    ID_de_tai int,
    Lan int,
    Thoi_gian datetime,
    Ten_hoi_thao nvarchar(500),
    Danh_gia int,
    Noi_dung nvarchar(max)
);
GO
CREATE TABLE SDH_DanhSachHoiThaoCapKhoaChiTiet (
    ID_hoi_thao_chi_tiet int IDENTITY(1,1) PRIMARY KEY,
    ID_hoi_thao int,
    ID_chuc_danh int,
    IsVang_mat bit,
    Ma_cb nvarchar(20)
);
GO
CREATE TABLE NCS_LuanAnDangKyYTuong (
    ID_luan_an_y_tuong int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    Ten_luan_an_VN nvarchar(500)
);
GO
CREATE TABLE NCS_BaoVeDeCuong_HoiDong (
    ID_y_tuong_hoi_dong_de_cuong int IDENTITY(1,1) PRIMARY KEY,
    ID_luan_an_y_tuong int,
    Lan_bao_ve int,
    So_quyet_dinh nvarchar(50),
    Ngay_quyet_dinh datetime,
    File_dinh_kem nvarchar(500),
    Ma_cb1 nvarchar(20),
    Ho_ten_cb1 nvarchar(100),
    Don_vi_cb1 nvarchar(200),
    SDT_cb1 nvarchar(20),
    Email_cb1 nvarchar(100),
    ID_chuc_danh_cb1 int,
    Ngan_hang_cb1 nvarchar(100),
    So_tai_khoan_cb1 nvarchar(50),
    Ma_so_thue_cb1 nvarchar(50),
    Ma_cb2 nvarchar(20),
    Ho_ten_cb2 nvarchar(100),
    Don_vi_cb2 nvarchar(200),
    SDT_cb2 nvarchar(20),
    Email_cb2 nvarchar(100),
    ID_chuc_danh_cb2 int,
    Ngan_hang_cb2 nvarchar(100),
    So_tai_khoan_cb2 nvarchar(50),
    Ma_so_thue_cb2 nvarchar(50),
    Ma_cb3 nvarchar(20),
    Ho_ten_cb3 nvarchar(100),
    Don_vi_cb3 nvarchar(200),
    SDT_cb3 nvarchar(20),
    Email_cb3 nvarchar(100),
    ID_chuc_danh_cb3 int,
    Ngan_hang_cb3 nvarchar(100),
    So_tai_khoan_cb3 nvarchar(50),
    Ma_so_thue_cb3 nvarchar(50),
    Ma_cb4 nvarchar(20),
    Ho_ten_cb4 nvarchar(100),
    Don_vi_cb4 nvarchar(200),
    SDT_cb4 nvarchar(20),
    Email_cb4 nvarchar(100),
    ID_chuc_danh_cb4 int,
    Ngan_hang_cb4 nvarchar(100),
    So_tai_khoan_cb4 nvarchar(50),
    Ma_so_thue_cb4 nvarchar(50),
    Ma_cb5 nvarchar(20),
    Ho_ten_cb5 nvarchar(100),
    Don_vi_cb5 nvarchar(200),
    SDT_cb5 nvarchar(20),
    Email_cb5 nvarchar(100),
    ID_chuc_danh_cb5 int,
    Ngan_hang_cb5 nvarchar(100),
    So_tai_khoan_cb5 nvarchar(50),
    Ma_so_thue_cb5 nvarchar(50)
);
GO
CREATE TABLE NCS_BaoVeDeCuong_HoiDongKin (
    ID_y_tuong_hoi_dong_de_cuong int IDENTITY(1,1) PRIMARY KEY,
    ID_luan_an_y_tuong int,
    Lan_bao_ve int,
    So_quyet_dinh nvarchar(50),
    Ngay_quyet_dinh datetime,
    File_dinh_kem nvarchar(500),
    Ma_cb1 nvarchar(20),
    ID_chuc_danh_cb1 int,
    Ma_cb2 nvarchar(20),
    ID_chuc_danh_cb2 int,
    Ma_cb3 nvarchar(20),
    ID_chuc_danh_cb3 int,
    Ma_cb4 nvarchar(20),
    ID_chuc_danh_cb4 int,
    Ma_cb5 nvarchar(20),
    ID_chuc_danh_cb5 int
);
GO
CREATE TABLE NCS_BaoVeDeCuong_DanhGia (
    ID_hoi_dong_danh_gia_de_cuong int IDENTITY(1,1) PRIMARY KEY,
    ID_y_tuong_hoi_dong_de_cuong int,
    Danh_gia_cb1 bit,
    Danh_gia_cb2 bit,
    Danh_gia_cb3 bit,
    Danh_gia_cb4 bit,
    Danh_gia_cb5 bit,
    Ket_luan_hoi_dong bit,
    Y_kien_hoi_dong nvarchar(max)
);
GO
CREATE TABLE NCS_BaoVeDeCuong_DanhGia_HoiDongKin (
    ID_hoi_dong_danh_gia_de_cuong int IDENTITY(1,1) PRIMARY KEY,
    ID_y_tuong_hoi_dong_de_cuong int,
    Danh_gia_cb1 bit,
    Ket_luan_hoi_dong bit,
    Y_kien_hoi_dong nvarchar(max)
);
GO

-- PhongHocKyTucXa_DAL, GiaPhong_DTO (DanhSachSinhVien_KTX_DataAccess, GiaPhong_DAL), BienLaiThuKhac_DataAccess
CREATE TABLE KTX_PhongKyTucXa (
    ID_phong_ktx int IDENTITY(1,1) PRIMARY KEY,
    So_phong_ktx nvarchar(20),
    ID_co_so int,
    ID_nha_ktx int,
    ID_tang int,
    Suc_chua int,
    Thiet_bi nvarchar(500),
    ID_gioi_tinh int
);
GO
CREATE TABLE KTX_NguoiDung_NhaKTX (
    ID_nguoi_dung_nha int IDENTITY(1,1) PRIMARY KEY,
    UserID int,
    ID_nha_ktx int
);
GO
CREATE TABLE KTX_XetDuyetSinhVien (
    ID_xet_duyet int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    Ngay_xet_duyet datetime
);
GO
CREATE TABLE KTX_DanhSachSinhVien (
    ID_ds int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_phong_ktx int,
    Nam_hoc nvarchar(20),
    Hoc_ky int,
    Ngay_nhap_phong datetime,
    Ghi_chu_nhap_phong nvarchar(500),
    Ngay_tra_phong datetime,
    Ghi_chu_tra_phong nvarchar(500),
    Dang_o_KTX bit,
    Ghi_chu nvarchar(500),
    So_thang_da_o int,
    Ho_ten nvarchar(100),
    Lop nvarchar(100)
);
GO
CREATE TABLE KTX_GiaPhong (
    ID_Gia int IDENTITY(1,1) PRIMARY KEY,
    ID_phong_ktx int,
    Thang int,
    Nam_hoc nvarchar(20),
    Gia_phong int,
    TienPhong_MienGiam int,
    So_Khoi_Nuoc_MienGiam int,
    So_Dien_MienGiam int,
    Ghi_Chu nvarchar(500)
);
GO
CREATE TABLE KTX_SoDienNuoc (
    ID_dien_nuoc int IDENTITY(1,1) PRIMARY KEY,
    ID_phong_ktx int,
    Thang int,
    Ky int,
    Nam_hoc nvarchar(20),
    Chi_so_dien int,
    Chi_so_nuoc int
);
GO
CREATE TABLE PLAN_PhongHoc (
    ID_phong int IDENTITY(1,1) PRIMARY KEY,
    ID_co_so int,
    ID_nha int,
    ID_tang int,
    So_phong nvarchar(20)
);
GO
CREATE TABLE KTX_BienLaiThuKhac (
    ID_bien_lai int IDENTITY(1,1) PRIMARY KEY,
    Hoc_ky int,
    Nam_hoc nvarchar(20),
    Dot_thu int,
    Lan_thu int,
    ID_sv int,
    Thu_chi bit,
    So_phieu nvarchar(50),
    Ngay_thu datetime,
    Noi_dung nvarchar(500),
    So_tien int,
    So_tien_chu nvarchar(500),
    Ngoai_te nvarchar(20),
    Huy_phieu bit,
    Ghi_chu nvarchar(500),
    Nguoi_thu nvarchar(100),
    Printed bit,
    Gian_thu bit,
    so_phieu_header nvarchar(20),
    ID_loai int,
    Ma_don_hang int,
    So_phieu_main int,
    Hoc_lai int,
    Signature nvarchar(max),
    Hinh_thuc_thu int,
    Nguoi_huy nvarchar(100),
    Nguoi_sua_phieu nvarchar(100),
    Chi_tu_hoa_don bit,
    Hoa_don_chi nvarchar(100),
    ID_thi_sinh int,
    Nam_tuyen_sinh int,
    Nhap_hoc bit,
    Loai_thu int,
    Trang_thai_xuat_HD bit,
    ID_co_so int,
    So_phieu_Group int
);
GO
CREATE TABLE KTX_BienLaiThuKhacChiTiet (
    ID_bien_lai_sub int IDENTITY(1,1) PRIMARY KEY,
    ID_bien_lai int,
    ID_thu_chi int,
    So_tien int
);
GO
-- TheSinhVien_DataAccess, BaoHiem_DataAccess, XuLyViPham_DataAccess, KhungDiemRenLuyen_DataAccess, XacMinhVanBang_DataAccess, HocBong, TongHopKhoanThuNhapTruong_DataAccess
CREATE TABLE STU_TheSinhVien (
    ID_the_sv int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    Ngay_cap_the_sv datetime,
    Xin_cap_lai_the_sv bit,
    Ngay_xin_cap_lai_the_sv datetime
);
GO
CREATE TABLE STU_BaoHiem (
    ID_bao_hiem int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    Nam_hoc nvarchar(20),
    Dot nvarchar(20),
    Ma_so_bao_hiem nvarchar(50),
    Ngay_cap_bao_hiem datetime,
    Ngay_het_han_bao_hiem datetime,
    Ly_do nvarchar(500),
    IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem int,
    Noi_dang_ky_kham_benh int,
    Mua_tai_truong bit,
    Dac_biet bit,
    CoMa_BHYT_MuangoaiID int
);
GO
CREATE TABLE STU_KhungDiemRenLuyen (
    ID_khung_rl int IDENTITY(1,1) PRIMARY KEY,
    Noi_dung_rl nvarchar(500),
    ID_loai_rl int,
    Muc_diem1 float,
    Muc_diem2 float,
    Ghi_chu nvarchar(500),
    Giam_diem bit
);
GO
CREATE TABLE STU_XuLyViPham (
    ID_xu_ly int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_khung_rl int,
    Hinh_thuc_xl nvarchar(200),
    Nguoi_phat_hien nvarchar(100),
    Ngay_phat_hien datetime,
    Dia_diem nvarchar(200),
    Hoc_ky int,
    Nam_hoc nvarchar(20),
    Diem float,
    Mo_ta nvarchar(max)
);
GO
CREATE TABLE STU_XacMinhVanBang (
    ID_van_bang int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    Noi_cap nvarchar(200),
    So_hieu nvarchar(50),
    So_vao_so nvarchar(50),
    isDa_xac_minh bit,
    File_dinh_kem nvarchar(500),
    Ghi_chu nvarchar(500),
    He_dt_vb nvarchar(100)
);
GO
CREATE TABLE MARK_MonHoc (
    ID_mon int IDENTITY(1,1) PRIMARY KEY,
    Ky_hieu nvarchar(20),
    Ten_mon nvarchar(200),
    So_tin_chi float
);
GO
CREATE TABLE MARK_Diem (
    ID_diem int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_mon int,
    Hoc_ky int,
    Nam_hoc nvarchar(20),
    Diem float
);
GO
CREATE TABLE STU_HocBong_DinhMuc (
    ID_dinh_muc int IDENTITY(1,1) PRIMARY KEY,
    PhanLoai int,
    ID int,
    ID_xl_hb int,
    So_tien money
);
GO
CREATE TABLE STU_DM_TienThuong_Khoa (
    ID_tien_thuong int IDENTITY(1,1) PRIMARY KEY,
    PhanLoai int,
    ID int,
    Nam_hoc nvarchar(20),
    Hoc_ky int,
    ID_khoa int,
    So_tien money
);
GO
CREATE TABLE ACC_ThuChi (
    ID_thu_chi int IDENTITY(1,1) PRIMARY KEY,
    Ten_thu_chi nvarchar(200)
);
GO
CREATE TABLE ACC_BienLaiThu (
    ID_bien_lai int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    Hoc_ky int,
    Nam_hoc nvarchar(20),
    So_phieu nvarchar(20),
    Ngay_thu datetime,
    Nhap_hoc bit
);
GO
CREATE TABLE ACC_BienLaiThuChiTiet (
    ID_bien_lai_chi_tiet int IDENTITY(1,1) PRIMARY KEY,
    ID_bien_lai int,
    ID_thu_chi int,
    So_tien money
);
GO

-- TUYENSINH_DAL.vb, KhoanNopGiayBao_DataAccess.vb, GiayToNop_DataAccess.vb
-- (STU_HoSoSinhVien: the columns that STU_XetDuyetHoSo_Insert writes are merged into its CREATE TABLE above.)
CREATE TABLE STU_HoSoSinhVienTemp (
    ID_sv int IDENTITY(1,1) PRIMARY KEY,
    Ma_ho_so nvarchar(20),
    UserName_tiep_nhan nvarchar(100),
    Ho_ten nvarchar(100),
    Ngay_sinh datetime,
    Nguon_du_lieu nvarchar(50),
    Nam_nhap_hoc int,
    ID_gioi_tinh int,
    ID_tinh_ns int,
    Dia_chi_tt nvarchar(200),
    Xa_phuong_tt nvarchar(100),
    ID_huyen_tt int,
    ID_tinh_tt int,
    Dien_thoai_NR nvarchar(50),
    Dienthoai_canhan nvarchar(50),
    Diem1 float,
    Diem2 float,
    Diem3 float,
    Tong_diem float,
    SBD nvarchar(20),
    Khoi_thi nvarchar(20),
    Nganh_tuyen_sinh nvarchar(20),
    ID_Chuyen_nganh int,
    UserID int,
    UserID_tiep_nhan int,
    CMND nvarchar(50),
    Noi_cap nvarchar(100),
    Ngay_cap datetime,
    Email nvarchar(100),
    Mon1 nvarchar(20),
    Mon2 nvarchar(20),
    Mon3 nvarchar(20),
    Ten_truong_THPT nvarchar(200),
    Dia_chi_THPT nvarchar(200),
    Ten_truong_THCS nvarchar(200),
    Dia_chi_THCS nvarchar(200),
    Ho_ten_cha nvarchar(100),
    Dia_chi_bao_tin nvarchar(200),
    ID_he int,
    Dienthoai_canhan_cha nvarchar(50),
    Ngay_dang_ky datetime,
    Ghi_chu nvarchar(max),
    Da_nhap_truong bit,
    Nam_sinh int,
    Thon_xom nvarchar(100),
    So_nha nvarchar(100),
    ID_khu_vuc_TS int,
    ID_doi_tuong_TS int,
    Trinh_do_TN nvarchar(50),
    Khoa nvarchar(20),
    So_bang nvarchar(50),
    ID_khu_vuc_dt int,
    ID_loai_bang int,
    ID_truong_tn int,
    ID_nganh_tn int,
    Dang_ky_hoc bit,
    Tot_nghiep_nn nvarchar(50),
    ID_he_tn int,
    Buoi_hoc nvarchar(50),
    Chuc_vu nvarchar(100),
    ID_quoc_tich int,
    ID_dan_toc int,
    Hinh_thuc_nop_tien nvarchar(50),
    So_tien int,
    Anh varbinary(max),
    Ma_sv nvarchar(20),
    Ton_giao nvarchar(100),
    ID_thanh_phan_xuat_than int,
    Ngay_vao_doan datetime,
    Ngay_vao_dang datetime,
    Que_quan nvarchar(200),
    ID_doi_tuong_TC int,
    ID_nhom_doi_tuong int,
    Doi_tuong_du_thi nvarchar(50),
    Diem4 float,
    Xep_loai_hoc_tap nvarchar(50),
    Xep_loai_hanh_kiem nvarchar(50),
    Xep_loai_tot_nghiep nvarchar(50),
    Nam_tot_nghiep int,
    Diem_thuong float,
    Ly_do_thuong_diem nvarchar(max),
    Khen_thuong_ky_luat nvarchar(max),
    Qua_trinh_HT_LD nvarchar(max),
    ID_quoc_tich_cha int,
    ID_dan_toc_cha int,
    Ton_giao_cha nvarchar(100),
    Ho_khau_TT_cha nvarchar(200),
    Hoat_dong_XH_CT_cha nvarchar(max),
    Ho_ten_me nvarchar(100),
    ID_quoc_tich_me int,
    ID_dan_toc_me int,
    Ton_giao_me nvarchar(100),
    Ho_khau_TT_me nvarchar(200),
    Hoat_dong_XH_CT_me nvarchar(max),
    Ho_ten_vo_chong nvarchar(100),
    ID_quoc_tich_vo_chong int,
    ID_dan_toc_vo_chong int,
    Ton_giao_vo_chong nvarchar(100),
    Ho_khau_TT_vo_chong nvarchar(200),
    Hoat_dong_XH_CT_vo_chong nvarchar(max),
    Ho_ten_nghe_nghiep_anh_em nvarchar(max),
    Hoten_Order nvarchar(100),
    Chuyen_nganh_dang_ky nvarchar(100),
    Lop nvarchar(100),
    Ngoai_ngu nvarchar(100),
    Ngay_nhap_hoc datetime,
    NoiO_hiennay nvarchar(200),
    Namsinh_cha int,
    Namsinh_me int,
    IDCard int
);
GO
CREATE TABLE STU_KhoanNopGiayBao (
    ID_khoan_nop int IDENTITY(1,1) PRIMARY KEY,
    Ten_khoan_nop nvarchar(200),
    Noi_dung nvarchar(500),
    Nam_nhap_hoc int,
    ID_he int,
    Nganh_tuyen_sinh nvarchar(20)
);
GO
CREATE TABLE STU_GiayToNop (
    ID_giay_to_nop int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_giay_to int,
    Ban_chinh bit,
    Ban_sao bit,
    Ghi_chu_nop nvarchar(500),
    Da_tra bit,
    Ngay_tra datetime,
    Ghi_chu_tra nvarchar(500)
);
GO

-- DanhSachThiSinh_DataAccess (and the columns Ma_ho_so, ID_he, ID_chuyen_nganh of STU_HoSoSinhVien above)
CREATE TABLE TS_ChuyenNganh (
    ID_chuyen_nganh int IDENTITY(1,1) PRIMARY KEY,
    Ten_chuyen_nganh nvarchar(200)
);
GO
CREATE TABLE TS_DanhSachThiSinh (
    ID_thi_sinh int IDENTITY(1,1) PRIMARY KEY,
    Ma_ho_so nvarchar(20),
    Ho_ten nvarchar(100),
    Ngay_sinh datetime,
    Nam_tuyen_sinh int,
    ID_he int,
    Dot_thi int,
    ID_dot_tuyen int,
    ID_chuyen_nganh int,
    Trung_tuyen bit,
    ID_sv int
);
GO
CREATE TABLE TS_ThiSinh_MonBSKT (
    ID_thi_sinh_mon int IDENTITY(1,1) PRIMARY KEY,
    ID_thi_sinh int,
    ID_mon int
);
GO
CREATE TABLE TS_ToChucThi (
    ID_thi_TS int IDENTITY(1,1) PRIMARY KEY,
    Nam_tuyen_sinh int,
    ID_he int,
    Dot_thi int,
    ID_mon int,
    Ngay_thi datetime,
    Thoi_gian_lam_bai int,
    ID_hinh_thuc_thi int,
    Locked bit,
    Thoi_gian_thi_mon nvarchar(100),
    Thoi_gian_lam_thu_tuc nvarchar(100)
);
GO
CREATE TABLE TS_ToChucThi_PhongThi (
    ID_phong_thi int IDENTITY(1,1) PRIMARY KEY,
    Ten_phong_thi nvarchar(100),
    ID_phong int,
    So_thi_sinh int,
    So_giam_thi int
);
GO
CREATE TABLE TS_ToChucThiChiTiet (
    ID_thi_TS_chi_tiet int IDENTITY(1,1) PRIMARY KEY,
    Nam_tuyen_sinh int,
    ID_he int,
    Dot_thi int,
    ID_thi_sinh int,
    So_bao_danh nvarchar(20),
    Ghi_chu_thi nvarchar(500),
    ID_phong_thi int
);
GO
CREATE TABLE TS_ToChucThiChiTiet_GanPhong (
    ID_thi_TS_Gan_Phong int IDENTITY(1,1) PRIMARY KEY,
    ID_thi_TS int,
    ID_thi_TS_chi_tiet int,
    Mien_thi bit,
    Ghi_chu_phong_thi nvarchar(500),
    Tui_so int,
    So_phach nvarchar(20),
    Diem_thi float,
    Diem_thi1 float,
    Diem_thi2 float,
    Ghi_chu_thi nvarchar(500)
);
GO

-- DanhSachDangKyVeSinh_DataAccess, ThietBiPhong_YeuCauSua_DataAccess, DanhMucThietBiPhong_DataAccess, ChotTienDienNuoc_DataAccess, ChotTienPhong_DataAccess
-- (students, staff, dormitory rooms, residents per term, room prices and meter readings: the tables above)
-- Cleaning rounds and the students signed up for each (isHoan_thanh: the cleaning is done).
CREATE TABLE KTX_DotVeSinh (
    ID_dot_ve_sinh int IDENTITY(1,1) PRIMARY KEY,
    Ten_dot_ve_sinh nvarchar(200)
);
GO
CREATE TABLE KTX_DanhSachDangKyVeSinh (
    ID_dang_ky_ve_sinh int IDENTITY(1,1) PRIMARY KEY,
    ID_dot_ve_sinh int,
    ID_sv int,
    ID_phong_ktx int,
    Ngay_dang_ky datetime,
    isHoan_thanh bit,
    Ngay_hoan_thanh datetime
);
GO
-- The equipment catalogue and the items (quantity, unit price) that each room holds.
CREATE TABLE KTX_DanhMucThietBi (
    ID_thiet_bi int IDENTITY(1,1) PRIMARY KEY,
    Ma_thiet_bi nvarchar(20),
    Ten_thiet_bi nvarchar(200)
);
GO
CREATE TABLE KTX_DanhMuc_ThietBi_Phong (
    ID_thiet_bi_phong int IDENTITY(1,1) PRIMARY KEY,
    ID_thiet_bi int,
    ID_phong_ktx int,
    So_luong int,
    Don_gia int
);
GO
-- Repair requests for a room's equipment; ID_cb is the staff member who recorded the outcome.
CREATE TABLE KTX_ThietBiPhong_YeuCauSua (
    ID_yeu_cau int IDENTITY(1,1) PRIMARY KEY,
    ID_thiet_bi int,
    ID_phong_ktx int,
    ID_sv int,
    Noi_dung nvarchar(500),
    Ngay_yeu_cau datetime,
    isDa_sua bit,
    ID_cb int,
    Ngay_hoan_thanh datetime,
    Ghi_chu nvarchar(500)
);
GO
-- Unit prices of electricity (per kWh) and water (per cubic metre), in force from Tu_ngay.
CREATE TABLE KTX_DonGiaDienNuoc (
    ID_don_gia int IDENTITY(1,1) PRIMARY KEY,
    Tu_ngay datetime,
    Don_gia_dien int,
    Don_gia_nuoc int
);
GO
-- Closed electricity and water charges: one row per room and calendar month (Thang, Nam).
CREATE TABLE KTX_ChotTienDienNuoc (
    ID_chot_dien_nuoc int IDENTITY(1,1) PRIMARY KEY,
    ID_phong_ktx int,
    Thang int,
    Nam int,
    Ngay_chot datetime,
    Chi_so_dien_dau int,
    Chi_so_dien_cuoi int,
    So_dien int,
    Tien_dien int,
    Chi_so_nuoc_dau int,
    Chi_so_nuoc_cuoi int,
    So_nuoc int,
    Tien_nuoc int,
    isLock bit
);
GO
-- Closed room charges: one row per resident and term, for the months from Tu_ngay_thu to Den_ngay.
CREATE TABLE KTX_ChotTienPhong (
    ID_chot_tien_phong int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_phong_ktx int,
    Hoc_ky_chot int,
    Nam_hoc_chot nvarchar(20),
    Tu_ngay_thu datetime,
    Den_ngay datetime,
    Ngay_chot datetime,
    So_thang int,
    So_tien int,
    isLock bit
);
GO

-- DeTai_DataAccess, DanhSachHoiDongPhanBien_DataAccess, HoiDongThayDoiTenDeTai_DataAccess, DanhSachChuyenDeThayDoi_DataAccess, KetQuaRaSoat_DataAccess
CREATE TABLE SDH_DanhSachHoiDong (
    ID_hd int IDENTITY(1,1) PRIMARY KEY,
    So_qd nvarchar(50),
    Ngay_lap datetime,
    Ten_hd nvarchar(200),
    Nam_hd int,
    Dot_bao_ve_hd int,
    ID_tb int
);
GO
CREATE TABLE SDH_DanhSachHoiDongChiTiet (
    ID_hd_chi_tiet int IDENTITY(1,1) PRIMARY KEY,
    ID_hd int,
    ID_cb int,
    ID_chuc_danh_hd int
);
GO
CREATE TABLE SDH_DanhSachHoiDongPhanBien (
    ID_hoi_dong int IDENTITY(1,1) PRIMARY KEY,
    So_qd nvarchar(50),
    Ngay_qd datetime,
    Lan int,
    ID_de_tai int,
    Ngay_bao_ve datetime,
    Dia_diem nvarchar(200),
    File_dinh_kem nvarchar(500)
);
GO
CREATE TABLE SDH_DanhSachHoiDongPhanBienChiTiet (
    ID_hoi_dong_chi_tiet int IDENTITY(1,1) PRIMARY KEY,
    ID_hoi_dong int,
    Ma_cb nvarchar(20),
    ID_chuc_danh int,
    Danh_gia int
);
GO
CREATE TABLE SDH_HoiDongThayDoiTenDeTai (
    ID_hoi_dong int IDENTITY(1,1) PRIMARY KEY,
    So_qd nvarchar(50),
    Ngay_qd datetime,
    Ten_de_tai nvarchar(500),
    Noi_dung nvarchar(max),
    ID_de_tai int
);
GO
CREATE TABLE SDH_HoiDongThayDoiTenDeTaiChiTiet (
    ID_hoi_dong_chi_tiet int IDENTITY(1,1) PRIMARY KEY,
    ID_hoi_dong int,
    Ma_cb nvarchar(20),
    ID_chuc_danh int
);
GO
CREATE TABLE SDH_DanhSachChuyenDeThayDoi (
    ID_chuyen_de_thay_doi int IDENTITY(1,1) PRIMARY KEY,
    ID_thay_doi int,
    ID_de_tai int,
    Loai_thay_doi int,
    So_qd nvarchar(50),
    Ngay_qd datetime,
    Ten_de_tai_cu nvarchar(500),
    Ten_de_tai_moi nvarchar(500),
    Don_vi_sinh_hoat_cu nvarchar(200),
    Don_vi_sinh_hoat_moi nvarchar(200),
    Ma_cb_cu nvarchar(20),
    Ma_cb_moi nvarchar(20)
);
GO
CREATE TABLE SDH_KetQuaRaSoat (
    ID int IDENTITY(1,1) PRIMARY KEY,
    ID_de_tai int,
    Lan int,
    Ngay_nhan datetime,
    Ngay_thong_bao_ket_qua datetime,
    Ma_cb nvarchar(20),
    Ty_le_trung_lap float,
    File_dinh_kem nvarchar(500),
    Ket_luan nvarchar(max)
);
GO

-- GoiNhapHoc_New_DAL, GoiNhapHoc_New_DataAccess (they also use STU_HoSoSinhVien, STU_Lop, KTX_PhongKyTucXa,
-- KTX_DanhSachSinhVien, dmGiayTo, GiayToNamHe, STU_GiayToNop and STU_KhoanNopGiayBao above)
CREATE TABLE STU_DanhSach (
    ID_danh_sach int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_lop int,
    Mat_khau nvarchar(50),
    Active bit,
    Da_tot_nghiep bit,
    Ngoai_ngan_sach bit
);
GO
