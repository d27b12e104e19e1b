''' <summary>
''' Holds one record in private fields behind read/write properties that store and return values
''' unchanged, and no property updates another. Integers start at 0, strings as empty strings and
''' IsDa_sua at False. Both dates start at DateTime.MinValue, because Nothing converts to that value
''' for DateTime.
''' </summary>
Public Class TELVILIOThietBiPhong_YeuCauSua

#Region " Public Properties "
    Private _ID_yeu_cau As Integer = 0
    Public Property ID_yeu_cau() As Integer
        Get
            Return Me._ID_yeu_cau
        End Get
        Set(ByVal value As Integer)
            Me._ID_yeu_cau = value
        End Set
    End Property

    Private _ID_thiet_bi As Integer = 0
    Public Property ID_thiet_bi() As Integer
        Get
            Return Me._ID_thiet_bi
        End Get
        Set(ByVal value As Integer)
            Me._ID_thiet_bi = value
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

    Private _ID_sv As String = ""
    Public Property ID_sv() As String
        Get
            Return Me._ID_sv
        End Get
        Set(ByVal value As String)
            Me._ID_sv = value
        End Set
    End Property

    ''' <summary>
    ''' Setting IsDa_sua to True does not fill Ngay_hoan_thanh, and setting a date does not change
    ''' IsDa_sua, so callers must keep them consistent.
    ''' </summary>
    Private _isDa_sua As Boolean = False
    Public Property IsDa_sua() As Boolean
        Get
            Return Me._isDa_sua
        End Get
        Set(ByVal value As Boolean)
            Me._isDa_sua = value
        End Set
    End Property

    Private _Noi_dung As String = ""
    Public Property Noi_dung() As String
        Get
            Return Me._Noi_dung
        End Get
        Set(ByVal value As String)
            Me._Noi_dung = value
        End Set
    End Property

    ''' <summary>
    ''' ID_cb and ID_sv are both strings that default to an empty string, so an empty string, not
    ''' Nothing, marks an unset value.
    ''' </summary>
    Private _ID_cb As String = ""
    Public Property ID_cb() As String
        Get
            Return Me._ID_cb
        End Get
        Set(ByVal value As String)
            Me._ID_cb = value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain DateTime, so an unset date reads DateTime.MinValue; compare against
    ''' DateTime.MinValue to detect it.
    ''' </summary>
    Private _Ngay_yeu_cau As DateTime = Nothing
    Public Property Ngay_yeu_cau() As DateTime
        Get
            Return Me._Ngay_yeu_cau
        End Get
        Set(ByVal value As DateTime)
            Me._Ngay_yeu_cau = value
        End Set
    End Property

    ''' <summary>
    ''' No order with Ngay_yeu_cau is enforced, so a value earlier than Ngay_yeu_cau is stored as
    ''' given.
    ''' </summary>
    Private _Ngay_hoan_thanh As DateTime = Nothing
    Public Property Ngay_hoan_thanh() As DateTime
        Get
            Return Me._Ngay_hoan_thanh
        End Get
        Set(ByVal value As DateTime)
            Me._Ngay_hoan_thanh = value
        End Set
    End Property

    Private _Ghi_chu As String = ""
    Public Property Ghi_chu() As String
        Get
            Return Me._Ghi_chu
        End Get
        Set(ByVal value As String)
            Me._Ghi_chu = value
        End Set
    End Property

#End Region

End Class
