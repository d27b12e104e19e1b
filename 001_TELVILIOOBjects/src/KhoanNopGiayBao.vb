''' <summary>
''' Holds one record in private fields behind read/write properties that store and return values
''' unchanged, with no checks. Integers start at 0 and strings as empty strings, so no property
''' reads Nothing unless a caller assigns it.
''' </summary>
Public Class KhoanNopGiayBao

#Region " Public Properties "
    ''' <summary>
    ''' The property is spelled Id_khoan_nop while the field uses mID_. VB code may use any casing,
    ''' but reflection or binding by name uses the exact spelling Id_khoan_nop.
    ''' </summary>
    Private mID_khoan_nop As Integer = 0
    Public Property Id_khoan_nop() As Integer
        Get
            Return mID_khoan_nop
        End Get
        Set(ByVal Value As Integer)
            mID_khoan_nop = Value
        End Set
    End Property

    Private mTen_khoan_nop As String = ""
    Public Property Ten_khoan_nop() As String
        Get
            Return mTen_khoan_nop
        End Get
        Set(ByVal Value As String)
            mTen_khoan_nop = Value
        End Set
    End Property

    ''' <summary>
    ''' Nam_nhap_hoc and Id_he are plain Integers, so 0 is their unset value and no range is
    ''' enforced.
    ''' </summary>
    Private mNam_nhap_hoc As Integer = 0
    Public Property Nam_nhap_hoc() As Integer
        Get
            Return mNam_nhap_hoc
        End Get
        Set(ByVal Value As Integer)
            mNam_nhap_hoc = Value
        End Set
    End Property

    Private mId_he As Integer = 0
    Public Property Id_he() As Integer
        Get
            Return mId_he
        End Get
        Set(ByVal Value As Integer)
            mId_he = Value
        End Set
    End Property

    Private mNganh_tuyen_sinh As String = ""
    Public Property Nganh_tuyen_sinh() As String
        Get
            Return mNganh_tuyen_sinh
        End Get
        Set(ByVal Value As String)
            mNganh_tuyen_sinh = Value
        End Set
    End Property
    Private mNoi_dung As String = ""
    Public Property Noi_dung() As String
        Get
            Return mNoi_dung
        End Get
        Set(ByVal Value As String)
            mNoi_dung = Value
        End Set
    End Property

#End Region

End Class
