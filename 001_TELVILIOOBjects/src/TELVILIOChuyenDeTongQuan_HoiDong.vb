''' <summary>
''' Stores one record as private fields behind plain get/set properties: an id, ID_luan_an_y_tuong,
''' Lan_bao_ve, So_quyet_dinh, Ngay_quyet_dinh, File_dinh_kem, and five slots numbered cb1 to cb5.
''' Each slot has the same nine fields: Ma, Ho_ten, Don_vi, SDT, Email, ID_chuc_danh, Ngan_hang,
''' So_tai_khoan and Ma_so_thue. Only ID_chuc_danh is an Integer. No property checks or changes a
''' value, so the object holds exactly what callers assign, including Nothing. The slot numbers
''' match the five Danh_gia scores of TELVILIOChuyenDeTongQuan_DanhGia, which is kept as a separate
''' object.
''' </summary>
Public Class TELVILIOChuyenDeTongQuan_HoiDong
    ''' <summary>
    ''' An Integer field with no initializer reads 0, so a record whose id was never set reports id
    ''' 0.
    ''' </summary>
    Dim _ID_chuyen_de_hoi_dong As Integer
    ''' <summary>
    ''' Ignoring case, ID_luan_an_y_tuong has the same name as ID_Luan_An_Y_Tuong in
    ''' TELVILIOLuanAnDangkyYTuong and ID_luan_an_y_tuong in TELVILIOHoiThao and
    ''' TELVILIOThamDinhLuanAn. Nothing here checks that a matching record exists.
    ''' </summary>
    Dim _ID_luan_an_y_tuong As Integer
    ''' <summary>
    ''' Lan_bao_ve starts at 0 and accepts any Integer, zero and negatives included.
    ''' </summary>
    Dim _Lan_bao_ve As Integer
    Dim _So_quyet_dinh As String
    ''' <summary>
    ''' Ngay_quyet_dinh is a Date, which is a value type, so it is never Nothing. Until it is set it
    ''' holds Date.MinValue.
    ''' </summary>
    Dim _Ngay_quyet_dinh As Date
    ''' <summary>
    ''' File_dinh_kem is only a String. Nothing here opens, checks or resolves a file from it.
    ''' </summary>
    Dim _File_dinh_kem As String
    ''' <summary>
    ''' String fields in this class have no initializer, so they start as Nothing.
    ''' TELVILIOLuanAnDangkyYTuong is different: its constructor sets its strings to "". Code that
    ''' calls string methods on these fields must allow for Nothing.
    ''' </summary>
    Dim _Ma_cb1 As String
    Dim _Ho_ten_cb1 As String
    Dim _Don_vi_cb1 As String
    Dim _SDT_cb1 As String
    Dim _Email_cb1 As String
    ''' <summary>
    ''' The explicit = 0 on each ID_chuc_danh field is the Integer default anyway, so keeping or
    ''' removing it changes nothing. A slot that was never filled reads 0 here.
    ''' </summary>
    Dim _ID_chuc_danh_cb1 As Integer = 0
    Dim _Ngan_hang_cb1 As String
    Dim _So_tai_khoan_cb1 As String
    Dim _Ma_so_thue_cb1 As String
    ''' <summary>
    ''' Slot cb2 repeats cb1's nine fields in the same order, and cb3 to cb5 below do the same. A
    ''' field added to one slot has to be added by hand to all five, along with its property.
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
    Dim _Ma_cb4 As String
    Dim _Ho_ten_cb4 As String
    Dim _Don_vi_cb4 As String
    Dim _SDT_cb4 As String
    Dim _Email_cb4 As String
    Dim _ID_chuc_danh_cb4 As Integer = 0
    Dim _Ngan_hang_cb4 As String
    Dim _So_tai_khoan_cb4 As String
    Dim _Ma_so_thue_cb4 As String
    ''' <summary>
    ''' _Ma_cb5 opens the fifth and last slot. The slot count is fixed by these declarations, so
    ''' five is the most slots a record can carry.
    ''' </summary>
    Dim _Ma_cb5 As String
    Dim _Ho_ten_cb5 As String
    Dim _Don_vi_cb5 As String
    Dim _SDT_cb5 As String
    Dim _Email_cb5 As String
    Dim _ID_chuc_danh_cb5 As Integer = 0
    Dim _Ngan_hang_cb5 As String
    Dim _So_tai_khoan_cb5 As String
    Dim _Ma_so_thue_cb5 As String
    ''' <summary>
    ''' Shares its name with ID_Chuyen_de_hoi_Dong in TELVILIOChuyenDeTongQuan_DanhGia. Only the
    ''' capitalisation differs, and Visual Basic ignores capitalisation.
    ''' </summary>
    Public Property ID_chuyen_de_hoi_dong() As Integer
        Get
            Return _ID_chuyen_de_hoi_dong
        End Get
        Set(ByVal Value As Integer)
            _ID_chuyen_de_hoi_dong = Value
        End Set
    End Property
    ''' <summary>
    ''' Every getter returns its field as stored. Every setter overwrites the field with the value
    ''' given, with no trimming, range check or Nothing check.
    ''' </summary>
    Public Property ID_luan_an_y_tuong() As Integer
        Get
            Return _ID_luan_an_y_tuong
        End Get
        Set(ByVal Value As Integer)
            _ID_luan_an_y_tuong = Value
        End Set
    End Property
    Public Property Lan_bao_ve() As Integer
        Get
            Return _Lan_bao_ve
        End Get
        Set(ByVal Value As Integer)
            _Lan_bao_ve = Value
        End Set
    End Property
    ''' <summary>
    ''' So_quyet_dinh is a String, so values with leading zeros or letters are kept exactly as given
    ''' and are never parsed.
    ''' </summary>
    Public Property So_quyet_dinh() As String
        Get
            Return _So_quyet_dinh
        End Get
        Set(ByVal Value As String)
            _So_quyet_dinh = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nothing to Ngay_quyet_dinh stores Date.MinValue, because in Visual Basic Nothing
    ''' converts to a value type's default.
    ''' </summary>
    Public Property Ngay_quyet_dinh() As Date
        Get
            Return _Ngay_quyet_dinh
        End Get
        Set(ByVal Value As Date)
            _Ngay_quyet_dinh = Value
        End Set
    End Property
    Public Property File_dinh_kem() As String
        Get
            Return _File_dinh_kem
        End Get
        Set(ByVal Value As String)
            _File_dinh_kem = Value
        End Set
    End Property
    ''' <summary>
    ''' Slot cb1's properties start here, one per field. Each is backed by the field of the same
    ''' name with a leading underscore.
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
    ''' <summary>
    ''' SDT_cb1 and Email_cb1 are free text. No format is checked when they are set.
    ''' </summary>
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
    ''' ID_chuc_danh_cb1 is the only Integer in the slot, so an assigned 0 cannot be told apart from
    ''' a slot that was never filled.
    ''' </summary>
    Public Property ID_chuc_danh_cb1() As Integer
        Get
            Return _ID_chuc_danh_cb1
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_cb1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Ngan_hang_cb1, So_tai_khoan_cb1 and Ma_so_thue_cb1 are Strings, so values with leading zeros
    ''' keep them.
    ''' </summary>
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
    ''' Slot cb2's properties follow cb1's field for field. Slots cb3, cb4 and cb5 below follow the
    ''' same pattern.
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
    ''' <summary>
    ''' ID_chuc_danh_cb2 behaves like ID_chuc_danh_cb1: it reads 0 until set, and nothing checks
    ''' that the id refers to anything.
    ''' </summary>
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
    ''' Slot cb3 is the last slot that TELVILIOHoiThao also has. TELVILIOLuanAnDangkyYTuong stops at
    ''' cb2, and only this class goes on to cb4 and cb5.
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
    Public Property Ma_so_thue_cb3() As String
        Get
            Return _Ma_so_thue_cb3
        End Get
        Set(ByVal Value As String)
            _Ma_so_thue_cb3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Slot cb4 begins here, with the same nine properties in the same order as cb1.
    ''' </summary>
    Public Property Ma_cb4() As String
        Get
            Return _Ma_cb4
        End Get
        Set(ByVal Value As String)
            _Ma_cb4 = Value
        End Set
    End Property
    Public Property Ho_ten_cb4() As String
        Get
            Return _Ho_ten_cb4
        End Get
        Set(ByVal Value As String)
            _Ho_ten_cb4 = Value
        End Set
    End Property
    Public Property Don_vi_cb4() As String
        Get
            Return _Don_vi_cb4
        End Get
        Set(ByVal Value As String)
            _Don_vi_cb4 = Value
        End Set
    End Property
    Public Property SDT_cb4() As String
        Get
            Return _SDT_cb4
        End Get
        Set(ByVal Value As String)
            _SDT_cb4 = Value
        End Set
    End Property
    Public Property Email_cb4() As String
        Get
            Return _Email_cb4
        End Get
        Set(ByVal Value As String)
            _Email_cb4 = Value
        End Set
    End Property
    Public Property ID_chuc_danh_cb4() As Integer
        Get
            Return _ID_chuc_danh_cb4
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_cb4 = Value
        End Set
    End Property
    Public Property Ngan_hang_cb4() As String
        Get
            Return _Ngan_hang_cb4
        End Get
        Set(ByVal Value As String)
            _Ngan_hang_cb4 = Value
        End Set
    End Property
    Public Property So_tai_khoan_cb4() As String
        Get
            Return _So_tai_khoan_cb4
        End Get
        Set(ByVal Value As String)
            _So_tai_khoan_cb4 = Value
        End Set
    End Property
    Public Property Ma_so_thue_cb4() As String
        Get
            Return _Ma_so_thue_cb4
        End Get
        Set(ByVal Value As String)
            _Ma_so_thue_cb4 = Value
        End Set
    End Property
    ''' <summary>
    ''' Slot cb5 starts here. It is the slot whose number lines up with Danh_gia_cb5 in
    ''' TELVILIOChuyenDeTongQuan_DanhGia.
    ''' </summary>
    Public Property Ma_cb5() As String
        Get
            Return _Ma_cb5
        End Get
        Set(ByVal Value As String)
            _Ma_cb5 = Value
        End Set
    End Property
    ''' <summary>
    ''' Ho_ten_cb5 and the other cb5 properties are set independently, so a record can hold a partly
    ''' filled slot, for example a Ho_ten_cb5 with no Ma_cb5.
    ''' </summary>
    Public Property Ho_ten_cb5() As String
        Get
            Return _Ho_ten_cb5
        End Get
        Set(ByVal Value As String)
            _Ho_ten_cb5 = Value
        End Set
    End Property
    Public Property Don_vi_cb5() As String
        Get
            Return _Don_vi_cb5
        End Get
        Set(ByVal Value As String)
            _Don_vi_cb5 = Value
        End Set
    End Property
    Public Property SDT_cb5() As String
        Get
            Return _SDT_cb5
        End Get
        Set(ByVal Value As String)
            _SDT_cb5 = Value
        End Set
    End Property
    Public Property Email_cb5() As String
        Get
            Return _Email_cb5
        End Get
        Set(ByVal Value As String)
            _Email_cb5 = Value
        End Set
    End Property
    Public Property ID_chuc_danh_cb5() As Integer
        Get
            Return _ID_chuc_danh_cb5
        End Get
        Set(ByVal Value As Integer)
            _ID_chuc_danh_cb5 = Value
        End Set
    End Property
    Public Property Ngan_hang_cb5() As String
        Get
            Return _Ngan_hang_cb5
        End Get
        Set(ByVal Value As String)
            _Ngan_hang_cb5 = Value
        End Set
    End Property
    Public Property So_tai_khoan_cb5() As String
        Get
            Return _So_tai_khoan_cb5
        End Get
        Set(ByVal Value As String)
            _So_tai_khoan_cb5 = Value
        End Set
    End Property
    ''' <summary>
    ''' Ma_so_thue_cb5 is the last member. A sixth slot would need nine more fields and nine more
    ''' properties, since no slot is reachable by index.
    ''' </summary>
    Public Property Ma_so_thue_cb5() As String
        Get
            Return _Ma_so_thue_cb5
        End Get
        Set(ByVal Value As String)
            _Ma_so_thue_cb5 = Value
        End Set
    End Property
End Class
