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

-- DanhSachDangKyVeSinh_DataAccess, ThietBiPhong_YeuCauSua_DataAccess, DanhMucThietBiPhong_DataAccess, ChotTienDienNuoc_DataAccess, ChotTienPhong_DataAccess
-- Students, dormitory rooms, residents per term, room prices per month and meter readings: the
-- same definitions as the block of PhongHocKyTucXa_DAL, GiaPhong_DTO and BienLaiThuKhac_DataAccess.
CREATE TABLE STU_HoSoSinhVien (
    ID_sv int IDENTITY(1,1) PRIMARY KEY,
    Ma_sv nvarchar(20),
    Ho_ten nvarchar(100),
    ID_lop int
);
GO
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
    Dang_o_KTX bit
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
CREATE TABLE PLAN_CanBo (
    ID_cb int IDENTITY(1,1) PRIMARY KEY,
    Ma_cb nvarchar(20),
    Ho_ten nvarchar(100)
);
GO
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
