''' <summary>
''' A data holder with no logic: every property is auto-implemented except IsNgay_in_de_trong, which
''' uses an explicit backing field starting at False. Ngay_in starts as Nothing, which for a Date is
''' Date.MinValue, so an unset value compares equal to Date.MinValue.
''' </summary>
Public Class TELVILIOThongTinNguoiInBaoCao
    Public Property User_Name As String
    Public Property Ma_chuc_nang As Integer
    Public Property Tieu_de As String
    Public Property Tieu_de2 As String
    Public Property Ngay_in As Date = Nothing
    Public Property Tieu_de_chuc_danh1 As String
    Public Property Tieu_de_chuc_danh2 As String
    Public Property Tieu_de_chuc_danh3 As String
    Public Property Tieu_de_chuc_danh4 As String
    Public Property Tieu_de_nguoi_ki1 As String
    Public Property Tieu_de_nguoi_ki2 As String
    Public Property Tieu_de_nguoi_ki3 As String
    Public Property Tieu_de_nguoi_ki4 As String
    Public Property Chieu_cao_dong As Double

    Private _isNgay_in_de_trong As Boolean = False
    Public Property IsNgay_in_de_trong As Boolean
        Get
            Return _isNgay_in_de_trong
        End Get
        Set(value As Boolean)
            _isNgay_in_de_trong = value
        End Set
    End Property
End Class
