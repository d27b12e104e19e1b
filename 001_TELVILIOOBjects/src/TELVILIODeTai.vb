''' <summary>
''' One postgraduate thesis topic with its student and supervisors, and a defence council with one of its members.
''' </summary>
Public Class TELVILIODeTai
    Public Property ID_sv As TELVILIODanhSachSinhVien
    Public Property ID_cb_1 As TELVILIOCanBo
    Public Property ID_cb_2 As TELVILIOCanBo
    Public Property Ma_de_tai As String
    Public Property Ten_de_tai As String
    Public Property Nam As Integer
    Public Property Dot As Integer
    Public Property Da_hoan_thanh As Boolean
    Public Property Muc_tieu As String
    Public Property Noi_dung As String
    Public Property So_qd As String
    Public Property Ngay_lap As Date
    Public Property Ten_hd As String
    Public Property Nam_hd As Integer
    Public Property Dot_hd As Integer
    Public Property ID_tb As Integer
    Public Property ID_hd As Integer
    Public Property Cb_hd As TELVILIOCanBo
    Public Property ID_chuc_danh_hd As Integer
End Class
