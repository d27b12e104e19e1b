''' <summary>
''' Stores, for one ID_sv, Hoc_ky and Nam_hoc, three component Doubles (Diem_thuong_can_bo_lop,
''' Diem_thuong_doan_vien and Diem_thuong_NCKH), each beside an Integer id. It also keeps a separate
''' Diem_thuong total and a Locked flag, all as plain get/set properties.
''' </summary>
Public Class TELVILIODiemThuong
    Dim _ID_diem_thuong As Integer
    Dim _ID_sv As String
    Dim _Hoc_ky As Integer
    Dim _Nam_hoc As String
    ''' <summary>
    ''' The three component values start at -1 rather than 0, so a value never set can be told from
    ''' an assigned 0. In a plain sum each unset part lowers the result by 1. For example, with only
    ''' Diem_thuong_NCKH set to 2, the sum of all three is 2 - 1 - 1 = 0.
    ''' </summary>
    Dim _Diem_thuong_can_bo_lop As Double = -1
    Dim _ID_chuc_danh_can_bo_lop As Integer
    Dim _Diem_thuong_doan_vien As Double = -1
    Dim _ID_chuc_danh_doan_vien As Integer
    Dim _Diem_thuong_NCKH As Double = -1
    Dim _ID_giai_thuong_NCKH As Integer
    ''' <summary>
    ''' Diem_thuong has no initializer and starts at 0, unlike the components. Nothing in the class
    ''' computes it from them, so it keeps whatever was last assigned.
    ''' </summary>
    Dim _Diem_thuong As Double
    ''' <summary>
    ''' Locked is only stored. No setter checks it, so a locked record still accepts changes through
    ''' every property.
    ''' </summary>
    Dim _Locked As Boolean
    ''' <summary>
    ''' These properties have no access modifier, which for a class member in Visual Basic means
    ''' Public.
    ''' </summary>
    Property ID_diem_thuong() As Integer
        Get
            Return _ID_diem_thuong
        End Get
        Set(ByVal Value As Integer)
            _ID_diem_thuong = Value
        End Set

    End Property
    Property ID_sv() As String
        Get
            Return _ID_sv
        End Get
        Set(ByVal Value As String)
            _ID_sv = Value
        End Set
    End Property
    Property Hoc_ky() As Integer
        Get
            Return _Hoc_ky
        End Get
        Set(ByVal Value As Integer)
            _Hoc_ky = Value
        End Set
    End Property
    Property Nam_hoc() As String
        Get
            Return _Nam_hoc
        End Get
        Set(ByVal Value As String)
            _Nam_hoc = Value
        End Set
    End Property
    Property Diem_thuong_can_bo_lop() As Double
        Get
            Return _Diem_thuong_can_bo_lop
        End Get
        Set(ByVal Value As Double)
            _Diem_thuong_can_bo_lop = Value
        End Set
    End Property
    Property ID_chuc_danh_can_bo_lop() As Integer
        Get
            Return _ID_chuc_danh_can_bo_lop
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_can_bo_lop = Value
        End Set
    End Property
    Property Diem_thuong_doan_vien() As Double
        Get
            Return _Diem_thuong_doan_vien
        End Get
        Set(ByVal Value As Double)
            _Diem_thuong_doan_vien = Value
        End Set
    End Property
    Property ID_chuc_danh_doan_vien() As Integer
        Get
            Return _ID_chuc_danh_doan_vien
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_doan_vien = Value
        End Set
    End Property
    Property Diem_thuong_NCKH() As Double
        Get
            Return _Diem_thuong_NCKH
        End Get
        Set(ByVal Value As Double)
            _Diem_thuong_NCKH = Value
        End Set
    End Property
    Property ID_giai_thuong_NCKH() As Integer
        Get
            Return _ID_giai_thuong_NCKH
        End Get
        Set(ByVal Value As Integer)
            _ID_giai_thuong_NCKH = Value
        End Set
    End Property
    Property Diem_thuong() As Double
        Get
            Return _Diem_thuong
        End Get
        Set(ByVal Value As Double)
            _Diem_thuong = Value
        End Set
    End Property
    Property Locked() As Boolean
        Get
            Return _Locked
        End Get
        Set(ByVal Value As Boolean)
            _Locked = Value
        End Set
    End Property
End Class
