''' <summary>
''' One set of scores for a TELVILIOBaoVeCoSo_HoiDong committee. Every score is a Double that
''' starts at 0 and is stored exactly as given, with no range check.
''' </summary>
Public Class TELVILIOBaoVeCoSo_DanhGia
    Private _ID_danh_gia_bao_ve_co_so As Integer = 0
    ''' <summary>
    ''' Dinh danh danh gia bao ve co so
    ''' </summary>
    Public Property ID_danh_gia_bao_ve_co_so As Integer
        Get
            Return Me._ID_danh_gia_bao_ve_co_so
        End Get
        Set(value As Integer)
            Me._ID_danh_gia_bao_ve_co_so = value
        End Set
    End Property
    ''' <summary>
    ''' Same name and type as the key on TELVILIOBaoVeCoSo_HoiDong, so change both together.
    ''' </summary>
    Private _ID_hoi_dong_bao_ve_co_so As Integer = 0
    ''' <summary>
    ''' Dinh danh hoi dong bao ve co so
    ''' </summary>
    Public Property ID_hoi_dong_bao_ve_co_so As Integer
        Get
            Return Me._ID_hoi_dong_bao_ve_co_so
        End Get
        Set(value As Integer)
            Me._ID_hoi_dong_bao_ve_co_so = value
        End Set
    End Property
    ''' <summary>
    ''' An unscored instance reads 0, the same as a real score of 0, so this object alone cannot
    ''' tell the two apart.
    ''' </summary>
    Private _Danh_gia_chu_tich As Double = 0
    ''' <summary>
    ''' 1. Danh gia cua chu tich hoi dong
    ''' </summary>
    Public Property Danh_gia_chu_tich As Double
        Get
            Return Me._Danh_gia_chu_tich
        End Get
        Set(value As Double)
            Me._Danh_gia_chu_tich = value
        End Set
    End Property
    Private _Danh_gia_phan_bien1 As Double = 0
    ''' <summary>
    ''' 2. Phan bien 1: Danh gia cua muc dinh 4,5,6,7
    ''' </summary>
    Public Property Danh_gia_phan_bien1 As Double
        Get
            Return Me._Danh_gia_phan_bien1
        End Get
        Set(value As Double)
            Me._Danh_gia_phan_bien1 = value
        End Set
    End Property
    Private _Danh_gia_phan_bien2 As Double = 0
    ''' <summary>
    ''' 3. Phan bien 2: Danh gia cua muc dinh 4,5,6,7
    ''' </summary>
    Public Property Danh_gia_phan_bien2 As Double
        Get
            Return Me._Danh_gia_phan_bien2
        End Get
        Set(value As Double)
            Me._Danh_gia_phan_bien2 = value
        End Set
    End Property
    ''' <summary>
    ''' A Double here but a Boolean on TELVILIOBaoVeDeCuong_DanhGia, so a value does not carry
    ''' over between the two without conversion.
    ''' </summary>
    Private _Ket_luan_hoi_dong As Double = 0
    ''' <summary>
    ''' 4. Vote bang la 2/3 hoi dong la dat
    ''' </summary>
    Public Property Ket_luan_hoi_dong As Double
        Get
            Return Me._Ket_luan_hoi_dong
        End Get
        Set(value As Double)
            Me._Ket_luan_hoi_dong = value
        End Set
    End Property
    ''' <summary>
    ''' The (0,1) in the summary is not enforced here. A caller can store 0.5 or -1 and it reads
    ''' back unchanged, and the same holds for uy_vien2 and uy_vien3.
    ''' </summary>
    Private _Danh_gia_uy_vien1 As Double = 0
    ''' <summary>
    ''' 5. Danh gia (0,1) uy vien
    ''' </summary>
    Public Property Danh_gia_uy_vien1 As Double
        Get
            Return Me._Danh_gia_uy_vien1
        End Get
        Set(value As Double)
            Me._Danh_gia_uy_vien1 = value
        End Set
    End Property
    Private _Danh_gia_uy_vien2 As Double = 0
    ''' <summary>
    ''' 5. Danh gia (0,1) uy vien
    ''' </summary>
    Public Property Danh_gia_uy_vien2 As Double
        Get
            Return Me._Danh_gia_uy_vien2
        End Get
        Set(value As Double)
            Me._Danh_gia_uy_vien2 = value
        End Set
    End Property
    Private _Danh_gia_uy_vien3 As Double = 0
    ''' <summary>
    ''' 5. Danh gia (0,1) uy vien
    ''' </summary>
    Public Property Danh_gia_uy_vien3 As Double
        Get
            Return Me._Danh_gia_uy_vien3
        End Get
        Set(value As Double)
            Me._Danh_gia_uy_vien3 = value
        End Set
    End Property
    Private _Danh_gia_thu_ky As Double = 0
    ''' <summary>
    ''' 6. Thu ky bao cao so nguoi tham gia so phieu cho, phieu khong, phieu phan doi
    ''' </summary>
    Public Property Danh_gia_thu_ky As Double
        Get
            Return Me._Danh_gia_thu_ky
        End Get
        Set(value As Double)
            Me._Danh_gia_thu_ky = value
        End Set
    End Property
End Class
