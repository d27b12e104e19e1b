''' <summary>
''' Stores one evaluation as private fields behind plain get/set properties: two Integer ids, five
''' Double scores numbered cb1 to cb5, and a Double conclusion. The numbering matches the five slots
''' of TELVILIOChuyenDeTongQuan_HoiDong, and ID_Chuyen_de_hoi_Dong has that class's id name, but no
''' code here ties the two objects together.
''' </summary>
Public Class TELVILIOChuyenDeTongQuan_DanhGia
    Dim _ID_chuyen_de_Danh_Gia As Integer
    Dim _ID_Chuyen_de_hoi_Dong As Integer
    ''' <summary>
    ''' Each score starts at 0, so an unset score and an assigned 0 read the same.
    ''' TELVILIODiemThuong starts its unset values at -1 instead.
    ''' </summary>
    Dim _Danh_gia_cb1 As Double = 0
    Dim _Danh_gia_cb2 As Double = 0
    Dim _Danh_gia_cb3 As Double = 0
    Dim _Danh_gia_cb4 As Double = 0
    Dim _Danh_gia_cb5 As Double = 0
    ''' <summary>
    ''' This is a Double here, while TELVILIOHoiThao keeps a Ket_luan_hoi_dong of the same name as a
    ''' Boolean. The two are not converted into each other.
    ''' </summary>
    Dim _Ket_luan_hoi_dong As Double = 0
    ''' <summary>
    ''' No property in this class validates or transforms a value. Each setter stores what it is
    ''' given, and each getter returns it unchanged.
    ''' </summary>
    Public Property ID_chuyen_de_Danh_Gia() As Integer
        Get
            Return _ID_chuyen_de_Danh_Gia
        End Get
        Set(ByVal Value As Integer)
            _ID_chuyen_de_Danh_Gia = Value
        End Set
    End Property
    Public Property ID_Chuyen_de_hoi_Dong() As Integer
        Get
            Return _ID_Chuyen_de_hoi_Dong
        End Get
        Set(ByVal Value As Integer)
            _ID_Chuyen_de_hoi_Dong = Value
        End Set
    End Property
    Public Property Danh_gia_cb1() As Double
        Get
            Return _Danh_gia_cb1
        End Get
        Set(ByVal Value As Double)
            _Danh_gia_cb1 = Value
        End Set
    End Property
    Public Property Danh_gia_cb2() As Double
        Get
            Return _Danh_gia_cb2
        End Get
        Set(ByVal Value As Double)
            _Danh_gia_cb2 = Value
        End Set
    End Property
    Public Property Danh_gia_cb3() As Double
        Get
            Return _Danh_gia_cb3
        End Get
        Set(ByVal Value As Double)
            _Danh_gia_cb3 = Value
        End Set
    End Property
    Public Property Danh_gia_cb4() As Double
        Get
            Return _Danh_gia_cb4
        End Get
        Set(ByVal Value As Double)
            _Danh_gia_cb4 = Value
        End Set
    End Property
    Public Property Danh_gia_cb5() As Double
        Get
            Return _Danh_gia_cb5
        End Get
        Set(ByVal Value As Double)
            _Danh_gia_cb5 = Value
        End Set
    End Property
    Public Property Ket_luan_hoi_dong() As Double
        Get
            Return _Ket_luan_hoi_dong
        End Get
        Set(ByVal Value As Double)
            _Ket_luan_hoi_dong = Value
        End Set
    End Property
End Class
