''' <summary>
''' Holds one record as private fields behind read/write properties that store and return values
''' unchanged, with no validation and no links between fields. Strings start as empty strings and
''' numbers as 0, with two exceptions. ID_sv starts as Nothing. The two DateTime fields start as
''' DateTime.MinValue, because Nothing converts to that value for a Date.
''' </summary>
Public Class BaoHiemDacBiet
#Region " Public Properties "
    Private _ID_bao_hiem_dac_biet As Integer
    Public Property ID_bao_hiem_dac_biet() As Integer
        Get
            Return Me._ID_bao_hiem_dac_biet
        End Get
        Set(ByVal value As Integer)
            Me._ID_bao_hiem_dac_biet = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other strings in this class, this field has no initializer, so it reads Nothing
    ''' until set and string methods called on it throw NullReferenceException.
    ''' </summary>
    Private _ID_sv As String
    Public Property ID_sv() As String
        Get
            Return Me._ID_sv
        End Get
        Set(ByVal value As String)
            Me._ID_sv = value
        End Set
    End Property

    Private _Nam_hoc As String = ""
    Public Property Nam_hoc() As String
        Get
            Return _Nam_hoc
        End Get
        Set(ByVal Value As String)
            _Nam_hoc = Value
        End Set
    End Property

    Private _ID_thoi_gian As Integer = 0
    Public Property ID_thoi_gian() As Integer
        Get
            Return _ID_thoi_gian
        End Get
        Set(ByVal Value As Integer)
            _ID_thoi_gian = Value
        End Set
    End Property

    ''' <summary>
    ''' CoMa_BHYT_Muangoai and CoMa_BHYT_MuangoaiID are separate Integers, and setting one leaves
    ''' the other unchanged.
    ''' </summary>
    Private _CoMa_BHYT_Muangoai As Integer = 0
    Public Property CoMa_BHYT_Muangoai() As Integer
        Get
            Return _CoMa_BHYT_Muangoai
        End Get
        Set(ByVal Value As Integer)
            _CoMa_BHYT_Muangoai = Value
        End Set
    End Property
    Private _CoMa_BHYT_MuangoaiID As Integer = 0
    Public Property CoMa_BHYT_MuangoaiID() As Integer
        Get
            Return _CoMa_BHYT_MuangoaiID
        End Get
        Set(ByVal Value As Integer)
            _CoMa_BHYT_MuangoaiID = Value
        End Set
    End Property
    Private _ImageAnhBHXH As String = ""
    Public Property ImageAnhBHXH() As String
        Get
            Return _ImageAnhBHXH
        End Get
        Set(ByVal Value As String)
            _ImageAnhBHXH = Value
        End Set
    End Property

    Private _Ma_the_BH As String = ""
    Public Property Ma_the_BH() As String
        Get
            Return _Ma_the_BH
        End Get
        Set(ByVal Value As String)
            _Ma_the_BH = Value
        End Set
    End Property

    ''' <summary>
    ''' This is a non-nullable Date, so an unset value cannot be told apart from an explicit
    ''' DateTime.MinValue; compare with DateTime.MinValue to detect it.
    ''' </summary>
    Private _Ngay_cap As Date = Nothing
    Public Property Ngay_cap() As DateTime
        Get
            Return _Ngay_cap
        End Get
        Set(ByVal Value As DateTime)
            _Ngay_cap = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here requires this to fall after Ngay_cap, and any pair of dates is stored as given.
    ''' </summary>
    Private _Ngay_het_han As Date = Nothing
    Public Property Ngay_het_han() As DateTime
        Get
            Return _Ngay_het_han
        End Get
        Set(ByVal Value As DateTime)
            _Ngay_het_han = Value
        End Set
    End Property
#End Region

End Class
