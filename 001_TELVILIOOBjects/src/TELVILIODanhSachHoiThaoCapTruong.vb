''' <summary>
''' One school-level thesis seminar with one of its members and whether that member was absent.
''' </summary>
Public Class TELVILIODanhSachHoiThaoCapTruong
    Public Property ID_hoi_thao As Integer
    Public Property ID_de_tai As Integer
    Public Property Lan As Integer
    Public Property Thoi_gian As Date
    Public Property Ten_hoi_thao As String
    Public Property Danh_gia As Integer
    Public Property ID_hoi_thao_chi_tiet As Integer
    Public Property ID_chuc_danh As Integer
    Public Property IsVang_mat As Boolean
    Public Property Ma_cb As String
End Class
