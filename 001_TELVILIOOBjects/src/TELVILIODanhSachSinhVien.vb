''' <summary>
''' One student of a list: the base of BaoHiem, TheSinhVien and TELVILIOChuongTrinhDaoTaoTheoSinhVien.
''' </summary>
Public Class TELVILIODanhSachSinhVien
    Public Property ID_sv As String
    Public Property Ma_sv As String
    Public Property Ma_so_bao_hiem As String
End Class
