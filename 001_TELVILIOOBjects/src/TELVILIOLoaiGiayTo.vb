''' <summary>
''' One type of admission paper.
''' </summary>
Public Class TELVILIOLoaiGiayTo
    Public Property ID_giay_to As Integer
End Class
