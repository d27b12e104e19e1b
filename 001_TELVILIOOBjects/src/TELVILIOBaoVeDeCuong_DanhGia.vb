''' <summary>
''' Votes for a TELVILIOBaoVeDeCuong_HoiDong committee. The cb1 to cb5 suffixes pair by name only
''' with Ma_cb1 to Ma_cb5 there, so renumbering one side means renumbering the other.
''' </summary>
Public Class TELVILIOBaoVeDeCuong_DanhGia

    Private _ID_hoi_dong_danh_gia_de_cuong As Integer = 0
    ''' <summary>
    ''' Dinh danh danh gia bao ve de cuong
    ''' </summary>
    Public Property ID_hoi_dong_danh_gia_de_cuong As Integer
        Get
            Return Me._ID_hoi_dong_danh_gia_de_cuong
        End Get
        Set(value As Integer)
            Me._ID_hoi_dong_danh_gia_de_cuong = value
        End Set
    End Property
    ''' <summary>
    ''' Same name and type as the key on TELVILIOBaoVeDeCuong_HoiDong.
    ''' </summary>
    Private _ID_y_tuong_hoi_dong_de_cuong As Integer = 0
    ''' <summary>
    ''' Dinh danh hoi dong bao ve de cuong
    ''' </summary>
    Public Property ID_y_tuong_hoi_dong_de_cuong As Integer
        Get
            Return Me._ID_y_tuong_hoi_dong_de_cuong
        End Get
        Set(value As Integer)
            Me._ID_y_tuong_hoi_dong_de_cuong = value
        End Set
    End Property
    ''' <summary>
    ''' Starts False, so a member with no vote recorded reads the same as an explicit False.
    ''' This holds for cb2 to cb5 as well.
    ''' </summary>
    Private _Danh_gia_cb1 As Boolean = False
    ''' <summary>
    ''' Danh gia can bo tham gia thanh vien cb1
    ''' </summary>
    Public Property Danh_gia_cb1 As Boolean
        Get
            Return Me._Danh_gia_cb1
        End Get
        Set(value As Boolean)
            Me._Danh_gia_cb1 = value
        End Set
    End Property
    Private _Danh_gia_cb2 As Boolean = False
    ''' <summary>
    ''' Danh gia can bo tham gia thanh vien cb2
    ''' </summary>
    Public Property Danh_gia_cb2 As Boolean
        Get
            Return Me._Danh_gia_cb2
        End Get
        Set(value As Boolean)
            Me._Danh_gia_cb2 = value
        End Set
    End Property
    Private _Danh_gia_cb3 As Boolean = False
    ''' <summary>
    ''' Danh gia can bo tham gia thanh vien cb3
    ''' </summary>
    Public Property Danh_gia_cb3 As Boolean
        Get
            Return Me._Danh_gia_cb3
        End Get
        Set(value As Boolean)
            Me._Danh_gia_cb3 = value
        End Set
    End Property
    Private _Danh_gia_cb4 As Boolean = False
    ''' <summary>
    ''' Danh gia can bo tham gia thanh vien cb4
    ''' </summary>
    Public Property Danh_gia_cb4 As Boolean
        Get
            Return Me._Danh_gia_cb4
        End Get
        Set(value As Boolean)
            Me._Danh_gia_cb4 = value
        End Set
    End Property
    Private _Danh_gia_cb5 As Boolean = False
    ''' <summary>
    ''' Danh gia can bo tham gia thanh vien cb5
    ''' </summary>
    Public Property Danh_gia_cb5 As Boolean
        Get
            Return Me._Danh_gia_cb5
        End Get
        Set(value As Boolean)
            Me._Danh_gia_cb5 = value
        End Set
    End Property
    ''' <summary>
    ''' Boolean here but Double on TELVILIOBaoVeCoSo_DanhGia. It starts False until set.
    ''' </summary>
    Private _Ket_luan_hoi_dong As Boolean = False
    ''' <summary>
    ''' Ket luan hoi dong: Tan thanh/Khong tan thanh
    ''' </summary>
    Public Property Ket_luan_hoi_dong As Boolean
        Get
            Return Me._Ket_luan_hoi_dong
        End Get
        Set(value As Boolean)
            Me._Ket_luan_hoi_dong = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string methods on a new instance do
    ''' not throw. A caller can still assign Nothing.
    ''' </summary>
    Private _Y_kien_hoi_dong As String = ""
    ''' <summary>
    ''' Ghi y kien hoi dong neu co
    ''' </summary>
    Public Property Y_kien_hoi_dong As String
        Get
            Return Me._Y_kien_hoi_dong
        End Get
        Set(value As String)
            Me._Y_kien_hoi_dong = value
        End Set
    End Property
End Class
