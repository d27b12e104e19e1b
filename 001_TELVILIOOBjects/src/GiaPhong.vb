''' <summary>
''' A dormitory room's price for a month, and a month's electricity and water meter readings.
''' </summary>
Public Class GiaPhong
    Public Property ID_Gia As Integer
    Public Property ID_phong_ktx As Integer
    Public Property Thang As Integer
    Public Property Nam_hoc As String
    Public Property Gia_phong As Integer
    Public Property TienPhong_MienGiam As Integer
    Public Property So_Khoi_Nuoc_MienGiam As Integer
    Public Property So_Dien_MienGiam As Integer
    Public Property Ghi_Chu As String
    Public Property ID_DienNuoc As Integer
    Public Property Thang_nhap As Integer
    Public Property Ky As Integer
    Public Property Chi_so_dien As Integer
    Public Property Chi_so_nuoc As Integer
End Class
