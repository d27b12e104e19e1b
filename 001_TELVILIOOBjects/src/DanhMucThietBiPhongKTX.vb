''' <summary>
''' Holds four Integer values in private fields behind read/write properties that store them
''' unchanged; each starts at 0, and none is checked or derived from another.
''' </summary>
Public Class DanhMucThietBiPhongKTX

#Region " Public Properties "
    Private _ID_thiet_bi As Integer
    Public Property ID_thiet_bi() As Integer
        Get
            Return Me._ID_thiet_bi
        End Get
        Set(ByVal value As Integer)
            Me._ID_thiet_bi = value
        End Set
    End Property

    Private _ID_phong_ktx As Integer
    Public Property ID_phong_ktx() As Integer
        Get
            Return Me._ID_phong_ktx
        End Get
        Set(ByVal value As Integer)
            Me._ID_phong_ktx = value
        End Set
    End Property

    Private _So_luong As Integer
    Public Property So_luong() As Integer
        Get
            Return Me._So_luong
        End Get
        Set(ByVal value As Integer)
            Me._So_luong = value
        End Set
    End Property

    ''' <summary>
    ''' So_luong and Don_gia are both Integer, so a product of them computed in Integer overflows
    ''' past 2,147,483,647, as with 1,000 × 3,000,000.
    ''' </summary>
    Private _Don_gia As Integer
    Public Property Don_gia() As Integer
        Get
            Return Me._Don_gia
        End Get
        Set(ByVal value As Integer)
            Me._Don_gia = value
        End Set
    End Property

#End Region


End Class
