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
-- TheSinhVien_DataAccess, BaoHiem_DataAccess, XuLyViPham_DataAccess, KhungDiemRenLuyen_DataAccess, XacMinhVanBang_DataAccess, HocBong, TongHopKhoanThuNhapTruong_DataAccess
CREATE TABLE STU_HoSoSinhVien (
    ID_sv int IDENTITY(1,1) PRIMARY KEY,
    Ma_sv nvarchar(20),
    Ho_ten nvarchar(100),
    ID_lop int,
    Nam_nhap_hoc int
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
