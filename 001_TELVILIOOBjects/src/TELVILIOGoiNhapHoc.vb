''' <summary>
''' An admitted student at the enrolment desk. GoiNhapHoc names the same class (a project import of the DataAccess part).
''' </summary>
Public Class TELVILIOGoiNhapHoc
    Public Property ID_sv As String
    Public Property Dang_ky_hoc As Boolean
    Public Property ID_gioi_tinh As Integer
    Public Property SBD As String
    Public Property Ho_ten As String
    Public Property Ngay_sinh As Date
    Public Property Tong_diem As Double
    Public Property Khoi_thi As String
    Public Property Nganh_tuyen_sinh As String
    Public Property UserID_tiep_nhan As Integer
    Public Property UserName_tiep_nhan As String
    Public Property Ngay_nhap_hoc As Date
    Public Property Lop As String
    Public Property Nam_nhap_hoc As Integer
    Public Property Da_nhap_truong As Boolean
    Public Property SV_ngoai_tinh As Boolean
    Public Property ID_he As Integer
End Class
