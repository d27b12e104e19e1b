''' <summary>
''' A student's placement in a class.
''' </summary>
Public Class TELVILIODanhSach
    Public Property ID_sv As String
    Public Property ID_lop As Integer
    Public Property Mat_khau As String
End Class
