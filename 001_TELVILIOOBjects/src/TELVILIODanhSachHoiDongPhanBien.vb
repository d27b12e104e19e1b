''' <summary>
''' One thesis review council with one of its members and that member's evaluation (-1 for none).
''' </summary>
Public Class TELVILIODanhSachHoiDongPhanBien
    Public Property ID_hoi_dong As Integer
    Public Property So_qd As String
    Public Property Ngay_qd As Date
    Public Property Lan As Integer
    Public Property ID_de_tai As Integer
    Public Property Ngay_bao_ve As Date
    Public Property Dia_diem As String
    Public Property File_dinh_kem As String
    Public Property ID_hoi_dong_chi_tiet As Integer
    Public Property ID_chuc_danh As Integer
    Public Property Danh_gia As Integer
    Public Property Ma_cb As String
End Class
