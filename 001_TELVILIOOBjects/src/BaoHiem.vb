''' <summary>
''' Inherits TELVILIODanhSachSinhVien, so each instance also carries every member of that base class.
''' </summary>
Public Class BaoHiem
    Inherits TELVILIODanhSachSinhVien

#Region " Public Properties "
    Private _Dot As String = ""
    Public Property Dot() As String
        Get
            Return _Dot
        End Get
        Set(ByVal Value As String)
            _Dot = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike Dot, which starts as an empty string, Nam_hoc and Ly_do start as Nothing.
    ''' </summary>
    Private _Nam_hoc As String
    Public Property Nam_hoc() As String
        Get
            Return _Nam_hoc
        End Get
        Set(ByVal Value As String)
            _Nam_hoc = Value
        End Set
    End Property

    ''' <summary>
    ''' An unset date reads as DateTime.MinValue, because Date cannot hold Nothing.
    ''' </summary>
    Private _Ngay_cap_bao_hiem As Date = Nothing
    ''' <summary>
    ''' This uses Overloads, not Overrides. If the base class declares a member with this name and
    ''' signature, it is hidden, and a call through a TELVILIODanhSachSinhVien reference reaches the
    ''' base member instead.
    ''' </summary>
    Public Overloads Property Ngay_cap_bao_hiem() As DateTime
        Get
            Return _Ngay_cap_bao_hiem
        End Get
        Set(ByVal Value As DateTime)
            _Ngay_cap_bao_hiem = Value
        End Set
    End Property

    Private _Ngay_het_han_bao_hiem As Date = Nothing
    Public Overloads Property Ngay_het_han_bao_hiem() As DateTime
        Get
            Return _Ngay_het_han_bao_hiem
        End Get
        Set(ByVal Value As DateTime)
            _Ngay_het_han_bao_hiem = Value
        End Set
    End Property

    Private _Ly_do As String
    Public Overloads Property Ly_do() As String
        Get
            Return _Ly_do
        End Get
        Set(ByVal Value As String)
            _Ly_do = Value
        End Set
    End Property

    Private _IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem As Integer = 0
    ''' <summary>
    ''' ID dot import Han the bao hiem
    ''' </summary>
    Public Overloads Property IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem() As Integer
        Get
            Return _IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem
        End Get
        Set(ByVal Value As Integer)
            _IDPLAN_ThoiGian_SinhVien_CapNhat_ProfileBaoHiem = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer with no initialiser, so an unset value reads as 0.
    ''' </summary>
    Private _Noi_dang_ky_kham_benh As Integer
    Public Property Noi_dang_ky_kham_benh() As Integer
        Get
            Return _Noi_dang_ky_kham_benh
        End Get
        Set(ByVal Value As Integer)
            _Noi_dang_ky_kham_benh = Value
        End Set
    End Property


#End Region
End Class
