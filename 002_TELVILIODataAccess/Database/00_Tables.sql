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
    ID_lop int
);
GO
CREATE TABLE STU_Lop (
    ID_lop int IDENTITY(1,1) PRIMARY KEY,
    Ten_lop nvarchar(100)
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
