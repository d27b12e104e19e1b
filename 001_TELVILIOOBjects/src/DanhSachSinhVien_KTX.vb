''' <summary>
''' Holds one record in private fields behind read/write properties that store and return values
''' unchanged. The fields in the nested region come first and include three timestamps. Each
''' timestamp starts at DateTime.MinValue, because Nothing converts to that value for a Date. The
''' remaining fields pair an Integer with a year string twice, once as Hoc_ky/Nam_hoc and once as
''' Hoc_ky_ra/Nam_hoc_ra. Numbers start at 0, and strings other than ID_sv start as empty strings.
''' </summary>
Public Class DanhSachSinhVien_KTX
#Region " Public Properties "
#Region " Dùng cho hợp đồng "
    ''' <summary>
    ''' This field has no initializer, so ID_sv reads Nothing until set, unlike the other strings
    ''' here.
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
    Private _Hoc_ky As Integer = 0
    Public Property Hoc_ky() As Integer
        Get
            Return Me._Hoc_ky
        End Get
        Set(ByVal value As Integer)
            Me._Hoc_ky = value
        End Set
    End Property
    Private _Nam_hoc As String = ""
    Public Property Nam_hoc() As String
        Get
            Return Me._Nam_hoc
        End Get
        Set(ByVal value As String)
            Me._Nam_hoc = value
        End Set
    End Property
    Private _InsertTime As Date = Nothing
    Public Property InsertTime() As DateTime
        Get
            Return _InsertTime
        End Get
        Set(ByVal Value As DateTime)
            _InsertTime = Value
        End Set
    End Property
    Private _ModifyTime As Date = Nothing
    Public Property ModifyTime() As DateTime
        Get
            Return _ModifyTime
        End Get
        Set(ByVal Value As DateTime)
            _ModifyTime = Value
        End Set
    End Property
    ''' <summary>
    ''' InsertTime, ModifyTime and DeleteTime are independent. Nothing sets any of them
    ''' automatically or keeps them in order, so each reads DateTime.MinValue unless a caller
    ''' assigns it.
    ''' </summary>
    Private _DeleteTime As Date = Nothing
    Public Property DeleteTime() As DateTime
        Get
            Return Me._DeleteTime
        End Get
        Set(ByVal value As DateTime)
            Me._DeleteTime = value
        End Set
    End Property
#End Region
    Private _ID_ds As Integer = 0
    Public Property ID_ds() As Integer
        Get
            Return Me._ID_ds
        End Get
        Set(ByVal value As Integer)
            Me._ID_ds = value
        End Set
    End Property
    Private _ID_phong_ktx As Integer = 0
    Public Property ID_phong_ktx() As Integer
        Get
            Return Me._ID_phong_ktx
        End Get
        Set(ByVal value As Integer)
            Me._ID_phong_ktx = value
        End Set
    End Property

    ''' <summary>
    ''' Hoc_ky_ra and Nam_hoc_ra are stored apart from Hoc_ky and Nam_hoc, and nothing checks that
    ''' they come later or are consistent with them.
    ''' </summary>
    Private _Hoc_ky_ra As Integer = 0
    Public Property Hoc_ky_ra() As Integer
        Get
            Return Me._Hoc_ky_ra
        End Get
        Set(ByVal value As Integer)
            Me._Hoc_ky_ra = value
        End Set
    End Property
    Private _Nam_hoc_ra As String = ""
    Public Property Nam_hoc_ra() As String
        Get
            Return Me._Nam_hoc_ra
        End Get
        Set(ByVal value As String)
            Me._Nam_hoc_ra = value
        End Set
    End Property

#End Region
End Class
