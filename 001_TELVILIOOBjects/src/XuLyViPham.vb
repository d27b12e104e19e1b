''' <summary>
''' One conduct violation of a student and its handling.
''' </summary>
Public Class XuLyViPham
    Public Property ID_xu_ly As Integer
    Public Property ID_sv As String
    Public Property ID_khung_rl As Integer
    Public Property Hinh_thuc_xl As String
    Public Property Nguoi_phat_hien As String
    Public Property Ngay_phat_hien As Date
    Public Property Dia_diem As String
    Public Property Hoc_ky As Integer
    Public Property Nam_hoc As String
    Public Property Diem As Double
    Public Property Mo_ta As String
End Class
