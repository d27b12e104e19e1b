' Wraps an untyped ArrayList so callers see an indexed list of Integer values: Add appends, Remove
' deletes by position, and Item reads through CInt and writes by position.
Imports TELVILIO.OBjects
Imports System.Collections
Namespace Global.TELVILIO
Public Class UsersLopAcess
    Private mUsersLopAcess As ArrayList
    Sub New()
        mUsersLopAcess = New ArrayList
    End Sub
    Public Sub Add(ByVal ID_lop As Integer)
        mUsersLopAcess.Add(ID_lop)
    End Sub
    Public Sub Remove(ByVal idx As Integer)
        ' RemoveAt shifts every later item down one place, so indexes that callers held earlier
        ' move.
        mUsersLopAcess.RemoveAt(idx)
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return mUsersLopAcess.Count
        End Get
    End Property
    Default Public Property Item(ByVal idx As Integer) As Integer
        Get
            Return CInt(mUsersLopAcess(idx))
        End Get
        Set(ByVal value As Integer)
            mUsersLopAcess(idx) = value
        End Set
    End Property
End Class
End Namespace
