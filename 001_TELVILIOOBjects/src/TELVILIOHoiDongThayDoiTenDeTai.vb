''' <summary>
''' A council that approves a thesis-title change, or one of its members.
''' </summary>
Public Class TELVILIOHoiDongThayDoiTenDeTai
    Public Property ID_hoi_dong As Integer
    Public Property So_qd As String
    Public Property Ngay_qd As Date
    Public Property Ten_de_tai As String
    Public Property Noi_dung As String
    Public Property ID_de_tai As Integer
    Public Property Ma_cb As String
    Public Property ID_chuc_danh As Integer
End Class
