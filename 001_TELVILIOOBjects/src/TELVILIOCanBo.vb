''' <summary>
''' A staff member as a thesis topic holds one: a supervisor or a council member.
''' </summary>
Public Class TELVILIOCanBo
    Public Property ID_cb As Integer
    Public Property Ma_cb As String
End Class
