''' <summary>
''' One paper that a student handed in, and whether it was returned.
''' </summary>
Public Class TELVILIOHoSoNop
    Inherits TELVILIOLoaiGiayTo
    Public Property ID_sv As String
    Public Property Ghi_chu_nop As String
    Public Property Ghi_chu_tra As String
    Public Property Da_tra As Boolean
    Public Property Ngay_tra As Date
    Public Property Ban_chinh As Boolean
    Public Property Ban_sao As Boolean
End Class
