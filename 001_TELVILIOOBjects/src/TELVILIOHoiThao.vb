''' <summary>
''' A seminar record for one thesis idea, with three panel slots, cb1 to cb3. Each slot has the same
''' nine fields as in TELVILIOChuyenDeTongQuan_HoiDong. The two classes share no base type, so a
''' change to a slot's fields must be made in both.
''' </summary>
Public Class TELVILIOHoiThao
    ''' <summary>
    ''' Integer fields with no initializer, such as this id, ID_luan_an_y_tuong and Lan_to_chuc,
    ''' read 0 until assigned.
    ''' </summary>
    Dim _ID_hoi_thao As Integer
    Dim _ID_luan_an_y_tuong As Integer
    Dim _Lan_to_chuc As Integer
    ''' <summary>
    ''' None of the String fields in this class has an initializer, so Ten_hoi_thao, Dia_diem and
    ''' the rest read Nothing until set.
    ''' </summary>
    Dim _Ten_hoi_thao As String
    Dim _Dia_diem As String
    ''' <summary>
    ''' Thoi_gian is free text kept apart from the Date in Ngay_to_chuc. The two are never compared
    ''' or combined, so they can disagree.
    ''' </summary>
    Dim _Thoi_gian As String
    ''' <summary>
    ''' Ngay_to_chuc is a Date and holds Date.MinValue until set. Assigning Nothing to it also
    ''' yields Date.MinValue.
    ''' </summary>
    Dim _Ngay_to_chuc As Date
    ''' <summary>
    ''' So_luong_tham_gia is a String, not a number, so it is never parsed and can hold any text.
    ''' Arithmetic on it needs a conversion that can fail on such text.
    ''' </summary>
    Dim _So_luong_tham_gia As String
    ''' <summary>
    ''' Ket_luan_hoi_dong reads False until set, so an unset value and an assigned False look the
    ''' same.
    ''' </summary>
    Dim _Ket_luan_hoi_dong As Boolean
    Dim _Ma_cb1 As String
    Dim _Ho_ten_cb1 As String
    Dim _Don_vi_cb1 As String
    Dim _SDT_cb1 As String
    Dim _Email_cb1 As String
    ''' <summary>
    ''' Each slot's ID_chuc_danh gets an explicit 0, which is the Integer default. A slot that was
    ''' never filled therefore reads 0 here and Nothing in its Strings.
    ''' </summary>
    Dim _ID_chuc_danh_cb1 As Integer = 0
    Dim _Ngan_hang_cb1 As String
    Dim _So_tai_khoan_cb1 As String
    Dim _Ma_so_thue_cb1 As String
    ''' <summary>
    ''' Slot cb2's nine fields follow cb1's order exactly, and cb3 below does the same. A field
    ''' added to one slot has to be added to the other two, with its property.
    ''' </summary>
    Dim _Ma_cb2 As String
    Dim _Ho_ten_cb2 As String
    Dim _Don_vi_cb2 As String
    Dim _SDT_cb2 As String
    Dim _Email_cb2 As String
    Dim _ID_chuc_danh_cb2 As Integer = 0
    Dim _Ngan_hang_cb2 As String
    Dim _So_tai_khoan_cb2 As String
    Dim _Ma_so_thue_cb2 As String
    Dim _Ma_cb3 As String
    Dim _Ho_ten_cb3 As String
    Dim _Don_vi_cb3 As String
    Dim _SDT_cb3 As String
    Dim _Email_cb3 As String
    Dim _ID_chuc_danh_cb3 As Integer = 0
    Dim _Ngan_hang_cb3 As String
    Dim _So_tai_khoan_cb3 As String
    Dim _Ma_so_thue_cb3 As String
    ''' <summary>
    ''' _isCap_truong is explicitly False, which is also a Boolean's default. Its property is
    ''' IsCap_truong, and the leading underscore keeps the two names distinct even though Visual
    ''' Basic ignores case.
    ''' </summary>
    Dim _isCap_truong As Boolean = False
    ''' <summary>
    ''' Every property in this class is a plain pass-through: the setter stores the value as given,
    ''' with no trimming, range check or Nothing check.
    ''' </summary>
    Public Property ID_hoi_thao() As Integer
        Get
            Return _ID_hoi_thao
        End Get
        Set(ByVal Value As Integer)
            _ID_hoi_thao = Value
        End Set
    End Property
    Public Property ID_luan_an_y_tuong() As Integer
        Get
            Return _ID_luan_an_y_tuong
        End Get
        Set(ByVal Value As Integer)
            _ID_luan_an_y_tuong = Value
        End Set
    End Property
    ''' <summary>
    ''' Lan_to_chuc accepts any Integer, including 0 and negatives.
    ''' </summary>
    Public Property Lan_to_chuc() As Integer
        Get
            Return _Lan_to_chuc
        End Get
        Set(ByVal Value As Integer)
            _Lan_to_chuc = Value
        End Set
    End Property
    Public Property Ten_hoi_thao() As String
        Get
            Return _Ten_hoi_thao
        End Get
        Set(ByVal Value As String)
            _Ten_hoi_thao = Value
        End Set
    End Property
    Public Property Dia_diem() As String
        Get
            Return _Dia_diem
        End Get
        Set(ByVal Value As String)
            _Dia_diem = Value
        End Set
    End Property
    Public Property Thoi_gian() As String
        Get
            Return _Thoi_gian
        End Get
        Set(ByVal Value As String)
            _Thoi_gian = Value
        End Set
    End Property
    ''' <summary>
    ''' A caller reading Ngay_to_chuc gets Date.MinValue, not Nothing, when no date was assigned.
    ''' </summary>
    Public Property Ngay_to_chuc() As Date
        Get
            Return _Ngay_to_chuc
        End Get
        Set(ByVal Value As Date)
            _Ngay_to_chuc = Value
        End Set
    End Property
    Public Property So_luong_tham_gia() As String
        Get
            Return _So_luong_tham_gia
        End Get
        Set(ByVal Value As String)
            _So_luong_tham_gia = Value
        End Set
    End Property
    Public Property Ket_luan_hoi_dong() As Boolean
        Get
            Return _Ket_luan_hoi_dong
        End Get
        Set(ByVal Value As Boolean)
            _Ket_luan_hoi_dong = Value
        End Set
    End Property
    ''' <summary>
    ''' Slot cb1's properties start here, one per field, in the same order as the field declarations
    ''' above.
    ''' </summary>
    Public Property Ma_cb1() As String
        Get
            Return _Ma_cb1
        End Get
        Set(ByVal Value As String)
            _Ma_cb1 = Value
        End Set
    End Property
    Public Property Ho_ten_cb1() As String
        Get
            Return _Ho_ten_cb1
        End Get
        Set(ByVal Value As String)
            _Ho_ten_cb1 = Value
        End Set
    End Property
    Public Property Don_vi_cb1() As String
        Get
            Return _Don_vi_cb1
        End Get
        Set(ByVal Value As String)
            _Don_vi_cb1 = Value
        End Set
    End Property
    Public Property SDT_cb1() As String
        Get
            Return _SDT_cb1
        End Get
        Set(ByVal Value As String)
            _SDT_cb1 = Value
        End Set
    End Property
    Public Property Email_cb1() As String
        Get
            Return _Email_cb1
        End Get
        Set(ByVal Value As String)
            _Email_cb1 = Value
        End Set
    End Property
    ''' <summary>
    ''' ID_chuc_danh_cb1 is the only Integer in the slot, so an unfilled slot returns 0 here while
    ''' its String properties return Nothing.
    ''' </summary>
    Public Property ID_chuc_danh_cb1() As Integer
        Get
            Return _ID_chuc_danh_cb1
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_cb1 = Value
        End Set
    End Property
    Public Property Ngan_hang_cb1() As String
        Get
            Return _Ngan_hang_cb1
        End Get
        Set(ByVal Value As String)
            _Ngan_hang_cb1 = Value
        End Set
    End Property
    Public Property So_tai_khoan_cb1() As String
        Get
            Return _So_tai_khoan_cb1
        End Get
        Set(ByVal Value As String)
            _So_tai_khoan_cb1 = Value
        End Set
    End Property
    Public Property Ma_so_thue_cb1() As String
        Get
            Return _Ma_so_thue_cb1
        End Get
        Set(ByVal Value As String)
            _Ma_so_thue_cb1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Slot cb2's properties repeat cb1's nine in the same order.
    ''' </summary>
    Public Property Ma_cb2() As String
        Get
            Return _Ma_cb2
        End Get
        Set(ByVal Value As String)
            _Ma_cb2 = Value
        End Set
    End Property
    Public Property Ho_ten_cb2() As String
        Get
            Return _Ho_ten_cb2
        End Get
        Set(ByVal Value As String)
            _Ho_ten_cb2 = Value
        End Set
    End Property
    Public Property Don_vi_cb2() As String
        Get
            Return _Don_vi_cb2
        End Get
        Set(ByVal Value As String)
            _Don_vi_cb2 = Value
        End Set
    End Property
    Public Property SDT_cb2() As String
        Get
            Return _SDT_cb2
        End Get
        Set(ByVal Value As String)
            _SDT_cb2 = Value
        End Set
    End Property
    Public Property Email_cb2() As String
        Get
            Return _Email_cb2
        End Get
        Set(ByVal Value As String)
            _Email_cb2 = Value
        End Set
    End Property
    Public Property ID_chuc_danh_cb2() As Integer
        Get
            Return _ID_chuc_danh_cb2
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_cb2 = Value
        End Set
    End Property
    Public Property Ngan_hang_cb2() As String
        Get
            Return _Ngan_hang_cb2
        End Get
        Set(ByVal Value As String)
            _Ngan_hang_cb2 = Value
        End Set
    End Property
    Public Property So_tai_khoan_cb2() As String
        Get
            Return _So_tai_khoan_cb2
        End Get
        Set(ByVal Value As String)
            _So_tai_khoan_cb2 = Value
        End Set
    End Property
    Public Property Ma_so_thue_cb2() As String
        Get
            Return _Ma_so_thue_cb2
        End Get
        Set(ByVal Value As String)
            _Ma_so_thue_cb2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Slot cb3 is the last slot here. TELVILIOChuyenDeTongQuan_HoiDong goes on to cb4 and cb5,
    ''' which have no fields in this class.
    ''' </summary>
    Public Property Ma_cb3() As String
        Get
            Return _Ma_cb3
        End Get
        Set(ByVal Value As String)
            _Ma_cb3 = Value
        End Set
    End Property
    Public Property Ho_ten_cb3() As String
        Get
            Return _Ho_ten_cb3
        End Get
        Set(ByVal Value As String)
            _Ho_ten_cb3 = Value
        End Set
    End Property
    Public Property Don_vi_cb3() As String
        Get
            Return _Don_vi_cb3
        End Get
        Set(ByVal Value As String)
            _Don_vi_cb3 = Value
        End Set
    End Property
    Public Property SDT_cb3() As String
        Get
            Return _SDT_cb3
        End Get
        Set(ByVal Value As String)
            _SDT_cb3 = Value
        End Set
    End Property
    Public Property Email_cb3() As String
        Get
            Return _Email_cb3
        End Get
        Set(ByVal Value As String)
            _Email_cb3 = Value
        End Set
    End Property
    Public Property ID_chuc_danh_cb3() As Integer
        Get
            Return _ID_chuc_danh_cb3
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_cb3 = Value
        End Set
    End Property
    Public Property Ngan_hang_cb3() As String
        Get
            Return _Ngan_hang_cb3
        End Get
        Set(ByVal Value As String)
            _Ngan_hang_cb3 = Value
        End Set
    End Property
    Public Property So_tai_khoan_cb3() As String
        Get
            Return _So_tai_khoan_cb3
        End Get
        Set(ByVal Value As String)
            _So_tai_khoan_cb3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Ma_so_thue_cb3 is the last slot property. IsCap_truong, after it, is the only member
    ''' declared after the slots.
    ''' </summary>
    Public Property Ma_so_thue_cb3() As String
        Get
            Return _Ma_so_thue_cb3
        End Get
        Set(ByVal Value As String)
            _Ma_so_thue_cb3 = Value
        End Set
    End Property
    ''' <summary>
    ''' IsCap_truong returns False until set, so a caller cannot tell an unset flag from an assigned
    ''' False.
    ''' </summary>
    Public Property IsCap_truong() As Boolean
        Get
            Return _isCap_truong
        End Get
        Set(ByVal Value As Boolean)
            _isCap_truong = Value
        End Set
    End Property
End Class
