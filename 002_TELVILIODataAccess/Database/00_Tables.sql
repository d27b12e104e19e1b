-- GoiNhapHoc_New_DAL, GoiNhapHoc_New_DataAccess
CREATE TABLE STU_HoSoSinhVien (
    ID_sv int IDENTITY(1,1) PRIMARY KEY,
    Ma_sv nvarchar(20),
    Ma_ho_so nvarchar(20),
    Ho_ten nvarchar(100),
    ID_gioi_tinh int,
    Ngay_sinh datetime,
    SBD nvarchar(20),
    Tong_diem float,
    Khoi_thi nvarchar(20),
    Nganh_tuyen_sinh nvarchar(100),
    Dienthoai_canhan nvarchar(20),
    Email nvarchar(100),
    Facebook nvarchar(200),
    Nam_nhap_hoc int,
    ID_he int,
    Dang_ky_hoc bit,
    Da_nhap_truong bit,
    SV_ngoai_tinh bit,
    Ngay_nhap_hoc datetime,
    UserID_tiep_nhan int,
    UserName_tiep_nhan nvarchar(50),
    Lop nvarchar(100),
    ID_lop int
);
GO
CREATE TABLE STU_Lop (
    ID_lop int IDENTITY(1,1) PRIMARY KEY,
    Ten_lop nvarchar(100)
);
GO
CREATE TABLE KTX_PhongKyTucXa (
    ID_phong_ktx int IDENTITY(1,1) PRIMARY KEY,
    So_phong_ktx nvarchar(20),
    Suc_chua int
);
GO
CREATE TABLE dmGiayTo (
    ID_giay_to int IDENTITY(1,1) PRIMARY KEY,
    Ma_giay_to nvarchar(20),
    Ten_giay_to nvarchar(200),
    Phai_nop bit,
    Sap_xep int
);
GO
CREATE TABLE STU_HoSoNop (
    ID_ho_so_nop int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_giay_to int,
    Ghi_chu_nop nvarchar(500),
    Ghi_chu_tra nvarchar(500),
    Da_tra bit,
    Ngay_tra datetime,
    Ban_chinh bit,
    Ban_sao bit
);
GO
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
CREATE TABLE STU_KhoanNopGiayBao (
    Id_khoan_nop int IDENTITY(1,1) PRIMARY KEY,
    Ten_khoan_nop nvarchar(200),
    Noi_dung nvarchar(max),
    Nam_nhap_hoc int,
    Id_he int
);
GO
CREATE TABLE STU_DanhSachSinhVienKTX (
    ID_ds int IDENTITY(1,1) PRIMARY KEY,
    ID_sv int,
    ID_phong_ktx int,
    Nam_hoc nvarchar(20),
    Hoc_ky int,
    Ghi_chu nvarchar(500),
    Ngay_nhap_phong datetime,
    Ngay_tra_phong datetime,
    Ghi_chu_nhap_phong nvarchar(500),
    Ghi_chu_tra_phong nvarchar(500),
    Dang_o_KTX bit,
    So_thang_da_o int,
    Ho_ten nvarchar(100),
    Lop nvarchar(100)
);
GO
