''' <summary>
''' One type of paper that new students hand in on entry, per intake year and ID_he.
''' </summary>
Public Class GiayToNhapHoc
    Public Property Ten_giay_to As String
    Public Property Nam_nhap_hoc As Integer
    Public Property Ma_giay_to As String
    Public Property ID_he As Integer
End Class
