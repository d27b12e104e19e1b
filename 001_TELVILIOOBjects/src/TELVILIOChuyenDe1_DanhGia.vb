''' <summary>
''' Scores for one TELVILIOChuyenDe1_HoiDong, joined on ID_chuyen_de_hoi_dong. Danh_gia_cb1 to cb3
''' pair by number with its cb1 to cb3 slots.
''' </summary>
Public Class TELVILIOChuyenDe1_DanhGia


    ''' <summary>
    ''' Own key of the score record, distinct from ID_chuyen_de_hoi_dong; a new instance reads 0.
    ''' </summary>
    Private _ID_chuyen_de_danh_gia As Integer
    Public Property ID_chuyen_de_danh_gia() As Integer
        Get
            Return Me._ID_chuyen_de_danh_gia
        End Get
        Set(ByVal value As Integer)
            Me._ID_chuyen_de_danh_gia = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a bare Integer; nothing checks that such a council exists.
    ''' </summary>
    Private _ID_chuyen_de_hoi_dong As Integer
    Public Property ID_chuyen_de_hoi_dong() As Integer
        Get
            Return Me._ID_chuyen_de_hoi_dong
        End Get
        Set(ByVal value As Integer)
            Me._ID_chuyen_de_hoi_dong = value
        End Set
    End Property

    ''' <summary>
    ''' Scores are Double, unlike the Boolean flags of TELVILIOBaoVeLuanAn_CapTruong_DanhGia. No
    ''' range is enforced, so negative values or NaN are stored as given.
    ''' </summary>
    Private _Danh_gia_cb1 As Double
    Public Property Danh_gia_cb1() As Double
        Get
            Return Me._Danh_gia_cb1
        End Get
        Set(ByVal value As Double)
            Me._Danh_gia_cb1 = value
        End Set
    End Property

    Private _Danh_gia_cb2 As Double
    Public Property Danh_gia_cb2() As Double
        Get
            Return Me._Danh_gia_cb2
        End Get
        Set(ByVal value As Double)
            Me._Danh_gia_cb2 = value
        End Set
    End Property

    Private _Danh_gia_cb3 As Double
    Public Property Danh_gia_cb3() As Double
        Get
            Return Me._Danh_gia_cb3
        End Get
        Set(ByVal value As Double)
            Me._Danh_gia_cb3 = value
        End Set
    End Property

    ''' <summary>
    ''' Not computed from the three scores: with Danh_gia_cb1 to cb3 set to 7, 8 and 9, it still
    ''' reads 0 until a caller assigns it.
    ''' </summary>
    Private _Ket_luan_hoi_dong As Double
    Public Property Ket_luan_hoi_dong() As Double
        Get
            Return Me._Ket_luan_hoi_dong
        End Get
        Set(ByVal value As Double)
            Me._Ket_luan_hoi_dong = value
        End Set
    End Property

End Class
