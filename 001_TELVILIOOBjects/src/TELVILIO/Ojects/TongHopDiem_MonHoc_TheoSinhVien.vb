' A plain data holder of auto-implemented properties with no logic; outside code sets and reads
' every value, and an unset member keeps its type default: Nothing for strings, 0 for numbers,
' False for flags.
Imports TELVILIO.OBjects
Namespace Global.TELVILIO.Ojects
Public Class TongHopDiem_MonHoc_TheoSinhVien
    Public Property ID_SV As String
    Public Property ID_mon As Integer
    Public Property ID_dt As Integer
    ''' <summary>
    ''' The Lan1 and CaoNhat groups are separate properties, and nothing here keeps them consistent
    ''' with each other.
    ''' </summary>
    Public Property TBCMH_Lan1 As Double
    Public Property TBCMH_CaoNhat As Double
    Public Property So_tin_chi As Double
    Public Property DiemChu_Lan1 As String
    Public Property DiemSo_Lan1 As Double
    Public Property DiemChu_CaoNhat As String
    Public Property DiemSo_CaoNhat As Double
    Public Property Mon_Tot_Nghiep As Boolean
    Public Property Mon_KhongTinh_TBCMH As Boolean

    Public Property Nhom_mon_tu_chon As Integer
    Public Property So_mon_tu_chon_DaHoc As Integer

    Public Property So_mon_dang_ky As Integer

    Public Property Tu_chon As Boolean

    Public Property Ghi_chu_Lan1 As String
    Public Property Ghi_chu_cao_nhat As String

    Public Property SoLan_ThiHocLai As Integer

    Public Property ID_mon_tuong_duong As Integer
    
    Public Property Nhom_tu_chon_chung As Integer
End Class
End Namespace
