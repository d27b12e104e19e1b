''' <summary>
''' One item of the conduct-score framework.
''' </summary>
Public Class KhungDiemRenLuyen
    Public Property ID_khung_rl As Integer
    Public Property Noi_dung_rl As String
    Public Property ID_loai_rl As Integer
    Public Property Muc_diem1 As Double
    Public Property Muc_diem2 As Double
    Public Property Ghi_chu As String
    Public Property Giam_diem As Boolean
End Class
