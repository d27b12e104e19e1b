''' <summary>
''' Holds an account's fields as plain settable properties with no logic or checks: user name and
''' email, each beside a separate normalized copy, along with confirmation flags, password hash,
''' stamps, phone, lockout state and a nullable lockout end, failure count, deletion flag, Name and
''' Stt.
''' </summary>
Public Class IdentityAccount
    Public Property Id As String
    Public Property UserName As String
    Public Property NormalizedUserName As String
    Public Property Email As String
    Public Property NormalizedEmail As String
    Public Property EmailConfirmed As Boolean
    Public Property PasswordHash As String
    Public Property SecurityStamp As String
    Public Property ConcurrencyStamp As String
    Public Property PhoneNumber As String
    Public Property PhoneNumberConfirmed As Boolean
    Public Property TwoFactorEnabled As Boolean
    Public Property LockoutEnd As Date?
    Public Property LockoutEnabled As Boolean
    Public Property AccessFailedCount As Integer
    Public Property IsDeleted As Boolean
    Public Property Name As String
    Public Property Stt As Integer
End Class
