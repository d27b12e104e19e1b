''' <summary>
''' Evaluation of one school-level defence council, tied to it through ID_hoi_dong_bao_ve_truong. It
''' holds one flag per seat of TELVILIOBaoVeLuanAn_CapTruong_HoiDong.
''' </summary>
Public Class TELVILIOBaoVeLuanAn_CapTruong_DanhGia


    ''' <summary>
    ''' Own key of this evaluation record, separate from ID_hoi_dong_bao_ve_truong. A new instance
    ''' reads 0, so an unset key and a key of 0 look the same.
    ''' </summary>
    Private _ID_hoi_dong_danh_gia_truong As Integer
    Public Property ID_hoi_dong_danh_gia_truong() As Integer
        Get
            Return Me._ID_hoi_dong_danh_gia_truong
        End Get
        Set(ByVal value As Integer)
            Me._ID_hoi_dong_danh_gia_truong = value
        End Set
    End Property

    ''' <summary>
    ''' Link to the council's ID_hoi_dong_bao_ve_truong, held as a bare Integer. The class neither
    ''' checks that such a council exists nor stops two evaluations from carrying the same value.
    ''' </summary>
    Private _ID_hoi_dong_bao_ve_truong As Integer
    Public Property ID_hoi_dong_bao_ve_truong() As Integer
        Get
            Return Me._ID_hoi_dong_bao_ve_truong
        End Get
        Set(ByVal value As Integer)
            Me._ID_hoi_dong_bao_ve_truong = value
        End Set
    End Property


    ''' <summary>
    ''' Each Danh_gia_ flag starts False, so a seat that was never set cannot be told apart from a
    ''' seat set to False.
    ''' </summary>
    Private _Danh_gia_chu_tich As Boolean
    Public Property Danh_gia_chu_tich() As Boolean
        Get
            Return Me._Danh_gia_chu_tich
        End Get
        Set(ByVal value As Boolean)
            Me._Danh_gia_chu_tich = value
        End Set
    End Property

    Private _Danh_gia_thu_ky As Boolean
    Public Property Danh_gia_thu_ky() As Boolean
        Get
            Return Me._Danh_gia_thu_ky
        End Get
        Set(ByVal value As Boolean)
            Me._Danh_gia_thu_ky = value
        End Set
    End Property


    Private _Danh_gia_uy_vien1 As Boolean
    Public Property Danh_gia_uy_vien1() As Boolean
        Get
            Return Me._Danh_gia_uy_vien1
        End Get
        Set(ByVal value As Boolean)
            Me._Danh_gia_uy_vien1 = value
        End Set
    End Property


    Private _Danh_gia_uy_vien2 As Boolean
    Public Property Danh_gia_uy_vien2() As Boolean
        Get
            Return Me._Danh_gia_uy_vien2
        End Get
        Set(ByVal value As Boolean)
            Me._Danh_gia_uy_vien2 = value
        End Set
    End Property


    ''' <summary>
    ''' The three phan_bien flags pair one by one with the phan_bien1 to phan_bien3 seat blocks of
    ''' the council class.
    ''' </summary>
    Private _Danh_gia_phan_bien1 As Boolean
    Public Property Danh_gia_phan_bien1() As Boolean
        Get
            Return Me._Danh_gia_phan_bien1
        End Get
        Set(ByVal value As Boolean)
            Me._Danh_gia_phan_bien1 = value
        End Set
    End Property

    Private _Danh_gia_phan_bien2 As Boolean
    Public Property Danh_gia_phan_bien2() As Boolean
        Get
            Return Me._Danh_gia_phan_bien2
        End Get
        Set(ByVal value As Boolean)
            Me._Danh_gia_phan_bien2 = value
        End Set
    End Property
    Private _Danh_gia_phan_bien3 As Boolean
    Public Property Danh_gia_phan_bien3() As Boolean
        Get
            Return Me._Danh_gia_phan_bien3
        End Get
        Set(ByVal value As Boolean)
            Me._Danh_gia_phan_bien3 = value
        End Set
    End Property

    ''' <summary>
    ''' Stored apart from the seven seat flags. Even with all seven True, it reads False until a
    ''' caller assigns it, because nothing here derives it from them.
    ''' </summary>
    Private _Ket_luan_hoi_dong As Boolean
    Public Property Ket_luan_hoi_dong() As Boolean
        Get
            Return Me._Ket_luan_hoi_dong
        End Get
        Set(ByVal value As Boolean)
            Me._Ket_luan_hoi_dong = value
        End Set
    End Property

End Class
