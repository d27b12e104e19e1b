''' <summary>
''' One screening result of a thesis.
''' </summary>
Public Class TELVILIOKetQuaRaSoat
    Public Property ID As Integer
    Public Property ID_de_tai As Integer
    Public Property Lan As Integer
    Public Property Ngay_nhan As Date
    ''' <summary>
    ''' Both dates are non-nullable Date values, so a result that has not been announced can hold
    ''' only Date's default value.
    ''' </summary>
    Public Property Ngay_thong_bao_ket_qua As Date
    Public Property Ma_cb As String
    Public Property Ty_le_trung_lap As Double
    Public Property File_dinh_kem As String
    Public Property Ket_luan As String
End Class
