''' <summary>
''' Committee record for five members, cb1 to cb5, each a group of nine fields: Ma_, Ho_ten_,
''' Don_vi_, SDT_, Email_, ID_chuc_danh_, Ngan_hang_, So_tai_khoan_ and Ma_so_thue_. Strings
''' start at Nothing, Integers at 0 and Ngay_quyet_dinh at Date.MinValue. The members are held
''' in a fixed set of properties, not a list, so there is no count to read or grow.
''' </summary>
Public Class TELVILIOBaoVeDeCuong_HoiDong

    ''' <summary>
    ''' Key shared by name and type with
    ''' TELVILIOBaoVeDeCuong_DanhGia.ID_y_tuong_hoi_dong_de_cuong. It reads 0 until assigned.
    ''' </summary>
    Private _ID_y_tuong_hoi_dong_de_cuong As Integer
    ''' <summary>
    ''' Dinh danh hoi dong Bao ve de cuong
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
    ''' Same name and type as on TELVILIOBaoVeCoSo_HoiDong. Both committee records carry it, but
    ''' nothing here relates one record to the other.
    ''' </summary>
    Private _ID_luan_an_y_tuong As Integer
    ''' <summary>
    ''' Dinh danh y tuong
    ''' </summary>
    Public Property ID_luan_an_y_tuong As Integer
        Get
            Return Me._ID_luan_an_y_tuong
        End Get
        Set(value As Integer)
            Me._ID_luan_an_y_tuong = value
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is stored, and a new instance reads 0.
    ''' </summary>
    Private _Lan_bao_ve As Integer
    ''' <summary>
    ''' Lan bao ve
    ''' </summary>
    Public Property Lan_bao_ve As Integer
        Get
            Return Me._Lan_bao_ve
        End Get
        Set(value As Integer)
            Me._Lan_bao_ve = value
        End Set
    End Property
    ''' <summary>
    ''' Held as text, so "10" sorts before "9" and any non-digit characters are kept.
    ''' </summary>
    Private _So_quyet_dinh As String
    ''' <summary>
    ''' So quyet dinh thanh lap hoi dong bao ve de cuong
    ''' </summary>
    Public Property So_quyet_dinh As String
        Get
            Return Me._So_quyet_dinh
        End Get
        Set(value As String)
            Me._So_quyet_dinh = value
        End Set
    End Property
    ''' <summary>
    ''' Date.MinValue until set. Treat that value as no decision date.
    ''' </summary>
    Private _Ngay_quyet_dinh As Date
    ''' <summary>
    ''' Ngay ra quyet dinh thanh lap hoi dong
    ''' </summary>
    Public Property Ngay_quyet_dinh As Date
        Get
            Return Me._Ngay_quyet_dinh
        End Get
        Set(value As Date)
            Me._Ngay_quyet_dinh = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until set, not an empty string.
    ''' </summary>
    Private _File_dinh_kem As String
    ''' <summary>
    ''' Tai lieu dinh kem
    ''' </summary>
    Public Property File_dinh_kem As String
        Get
            Return Me._File_dinh_kem
        End Get
        Set(value As String)
            Me._File_dinh_kem = value
        End Set
    End Property
    ''' <summary>
    ''' The cb1 suffix pairs by name with Danh_gia_cb1 on TELVILIOBaoVeDeCuong_DanhGia. Keep the
    ''' numbering of the five groups aligned between the two classes.
    ''' </summary>
    Private _Ma_cb1 As String
    ''' <summary>
    ''' Ma can bo thanh vien cb1
    ''' </summary>
    Public Property Ma_cb1 As String
        Get
            Return Me._Ma_cb1
        End Get
        Set(value As String)
            Me._Ma_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until set. Concatenating it with &amp; yields an empty string, but calling a
    ''' String method on it throws NullReferenceException.
    ''' </summary>
    Private _Ho_ten_cb1 As String
    ''' <summary>
    ''' Ho ten thanh vien cb1
    ''' </summary>
    Public Property Ho_ten_cb1 As String
        Get
            Return Me._Ho_ten_cb1
        End Get
        Set(value As String)
            Me._Ho_ten_cb1 = value
        End Set
    End Property
    Private _Don_vi_cb1 As String
    ''' <summary>
    ''' Don vi dao tao thanh vien cb1
    ''' </summary>
    Public Property Don_vi_cb1 As String
        Get
            Return Me._Don_vi_cb1
        End Get
        Set(value As String)
            Me._Don_vi_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' Named SDT_ here but So_dien_thoai_ on TELVILIOBaoVeCoSo_HoiDong, so code that maps one
    ''' committee to the other has to translate the name. As a String it keeps a leading 0.
    ''' </summary>
    Private _SDT_cb1 As String
    ''' <summary>
    ''' So dien thoai thanh vien cb1
    ''' </summary>
    Public Property SDT_cb1 As String
        Get
            Return Me._SDT_cb1
        End Get
        Set(value As String)
            Me._SDT_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, with no address format check.
    ''' </summary>
    Private _Email_cb1 As String
    ''' <summary>
    ''' Email thanh vien cb1
    ''' </summary>
    Public Property Email_cb1 As String
        Get
            Return Me._Email_cb1
        End Get
        Set(value As String)
            Me._Email_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' As an Integer it cannot be Nothing, so 0 is what an unassigned value looks like. This
    ''' makes it the only field in the group that is not Nothing on a new instance.
    ''' </summary>
    Private _ID_chuc_danh_cb1 As Integer = 0
    ''' <summary>
    ''' Chuc danh can bo thanh vien cb1
    ''' </summary>
    Public Property ID_chuc_danh_cb1 As Integer
        Get
            Return Me._ID_chuc_danh_cb1
        End Get
        Set(value As Integer)
            Me._ID_chuc_danh_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' A String, so any lookup by this value compares text, not numbers.
    ''' </summary>
    Private _Ngan_hang_cb1 As String
    ''' <summary>
    ''' ID tai khoan ngan hang thanh vien cb1
    ''' </summary>
    Public Property Ngan_hang_cb1 As String
        Get
            Return Me._Ngan_hang_cb1
        End Get
        Set(value As String)
            Me._Ngan_hang_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' Kept as text so leading zeros survive and the length is not bounded by a numeric type. A
    ''' number starting "00" keeps both zeros.
    ''' </summary>
    Private _So_tai_khoan_cb1 As String
    ''' <summary>
    ''' So tai khoan thanh vien cb1
    ''' </summary>
    Public Property So_tai_khoan_cb1 As String
        Get
            Return Me._So_tai_khoan_cb1
        End Get
        Set(value As String)
            Me._So_tai_khoan_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' Text for the same reason. No format or checksum is checked here.
    ''' </summary>
    Private _Ma_so_thue_cb1 As String
    ''' <summary>
    ''' Ma so thue thanh vien cb1
    ''' </summary>
    Public Property Ma_so_thue_cb1 As String
        Get
            Return Me._Ma_so_thue_cb1
        End Get
        Set(value As String)
            Me._Ma_so_thue_cb1 = value
        End Set
    End Property
    ''' <summary>
    ''' cb2 to cb5 repeat the cb1 layout field for field. A field added to one member has to be
    ''' added to all five to keep the groups uniform.
    ''' </summary>
    Private _Ma_cb2 As String
    ''' <summary>
    ''' Ma can bo thanh vien cb2
    ''' </summary>
    Public Property Ma_cb2 As String
        Get
            Return Me._Ma_cb2
        End Get
        Set(value As String)
            Me._Ma_cb2 = value
        End Set
    End Property
    Private _Ho_ten_cb2 As String
    ''' <summary>
    ''' Ho ten thanh vien cb2
    ''' </summary>
    Public Property Ho_ten_cb2 As String
        Get
            Return Me._Ho_ten_cb2
        End Get
        Set(value As String)
            Me._Ho_ten_cb2 = value
        End Set
    End Property
    Private _Don_vi_cb2 As String
    ''' <summary>
    ''' Don vi dao tao thanh vien cb2
    ''' </summary>
    Public Property Don_vi_cb2 As String
        Get
            Return Me._Don_vi_cb2
        End Get
        Set(value As String)
            Me._Don_vi_cb2 = value
        End Set
    End Property
    Private _SDT_cb2 As String
    ''' <summary>
    ''' So dien thoai thanh vien cb2
    ''' </summary>
    Public Property SDT_cb2 As String
        Get
            Return Me._SDT_cb2
        End Get
        Set(value As String)
            Me._SDT_cb2 = value
        End Set
    End Property
    Private _Email_cb2 As String
    ''' <summary>
    ''' Email thanh vien cb2
    ''' </summary>
    Public Property Email_cb2 As String
        Get
            Return Me._Email_cb2
        End Get
        Set(value As String)
            Me._Email_cb2 = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0 like ID_chuc_danh_cb1. The other cb2 fields start at Nothing.
    ''' </summary>
    Private _ID_chuc_danh_cb2 As Integer = 0
    ''' <summary>
    ''' Chuc danh can bo thanh vien cb2
    ''' </summary>
    Public Property ID_chuc_danh_cb2 As Integer
        Get
            Return Me._ID_chuc_danh_cb2
        End Get
        Set(value As Integer)
            Me._ID_chuc_danh_cb2 = value
        End Set
    End Property
    Private _Ngan_hang_cb2 As String
    ''' <summary>
    ''' ID tai khoan ngan hang thanh vien cb2
    ''' </summary>
    Public Property Ngan_hang_cb2 As String
        Get
            Return Me._Ngan_hang_cb2
        End Get
        Set(value As String)
            Me._Ngan_hang_cb2 = value
        End Set
    End Property
    Private _So_tai_khoan_cb2 As String
    ''' <summary>
    ''' So tai khoan thanh vien cb2
    ''' </summary>
    Public Property So_tai_khoan_cb2 As String
        Get
            Return Me._So_tai_khoan_cb2
        End Get
        Set(value As String)
            Me._So_tai_khoan_cb2 = value
        End Set
    End Property
    Private _Ma_so_thue_cb2 As String
    ''' <summary>
    ''' Ma so thue thanh vien cb2
    ''' </summary>
    Public Property Ma_so_thue_cb2 As String
        Get
            Return Me._Ma_so_thue_cb2
        End Get
        Set(value As String)
            Me._Ma_so_thue_cb2 = value
        End Set
    End Property
    Private _Ma_cb3 As String
    ''' <summary>
    ''' Ma can bo thanh vien cb3
    ''' </summary>
    Public Property Ma_cb3 As String
        Get
            Return Me._Ma_cb3
        End Get
        Set(value As String)
            Me._Ma_cb3 = value
        End Set
    End Property
    Private _Ho_ten_cb3 As String
    ''' <summary>
    ''' Ho ten thanh vien cb3
    ''' </summary>
    Public Property Ho_ten_cb3 As String
        Get
            Return Me._Ho_ten_cb3
        End Get
        Set(value As String)
            Me._Ho_ten_cb3 = value
        End Set
    End Property
    Private _Don_vi_cb3 As String
    ''' <summary>
    ''' Don vi dao tao thanh vien cb3
    ''' </summary>
    Public Property Don_vi_cb3 As String
        Get
            Return Me._Don_vi_cb3
        End Get
        Set(value As String)
            Me._Don_vi_cb3 = value
        End Set
    End Property
    Private _SDT_cb3 As String
    ''' <summary>
    ''' So dien thoai thanh vien cb3
    ''' </summary>
    Public Property SDT_cb3 As String
        Get
            Return Me._SDT_cb3
        End Get
        Set(value As String)
            Me._SDT_cb3 = value
        End Set
    End Property
    Private _Email_cb3 As String
    ''' <summary>
    ''' Email thanh vien cb3
    ''' </summary>
    Public Property Email_cb3 As String
        Get
            Return Me._Email_cb3
        End Get
        Set(value As String)
            Me._Email_cb3 = value
        End Set
    End Property
    Private _ID_chuc_danh_cb3 As Integer = 0
    ''' <summary>
    ''' Chuc danh can bo thanh vien cb3
    ''' </summary>
    Public Property ID_chuc_danh_cb3 As Integer
        Get
            Return Me._ID_chuc_danh_cb3
        End Get
        Set(value As Integer)
            Me._ID_chuc_danh_cb3 = value
        End Set
    End Property
    Private _Ngan_hang_cb3 As String
    ''' <summary>
    ''' ID tai khoan ngan hang thanh vien cb3
    ''' </summary>
    Public Property Ngan_hang_cb3 As String
        Get
            Return Me._Ngan_hang_cb3
        End Get
        Set(value As String)
            Me._Ngan_hang_cb3 = value
        End Set
    End Property
    Private _So_tai_khoan_cb3 As String
    ''' <summary>
    ''' So tai khoan thanh vien cb3
    ''' </summary>
    Public Property So_tai_khoan_cb3 As String
        Get
            Return Me._So_tai_khoan_cb3
        End Get
        Set(value As String)
            Me._So_tai_khoan_cb3 = value
        End Set
    End Property
    Private _Ma_so_thue_cb3 As String
    ''' <summary>
    ''' Ma so thue thanh vien cb3
    ''' </summary>
    Public Property Ma_so_thue_cb3 As String
        Get
            Return Me._Ma_so_thue_cb3
        End Get
        Set(value As String)
            Me._Ma_so_thue_cb3 = value
        End Set
    End Property
    Private _Ma_cb4 As String
    ''' <summary>
    ''' Ma can bo thanh vien cb4
    ''' </summary>
    Public Property Ma_cb4 As String
        Get
            Return Me._Ma_cb4
        End Get
        Set(value As String)
            Me._Ma_cb4 = value
        End Set
    End Property
    Private _Ho_ten_cb4 As String
    ''' <summary>
    ''' Ho ten thanh vien cb4
    ''' </summary>
    Public Property Ho_ten_cb4 As String
        Get
            Return Me._Ho_ten_cb4
        End Get
        Set(value As String)
            Me._Ho_ten_cb4 = value
        End Set
    End Property
    Private _Don_vi_cb4 As String
    ''' <summary>
    ''' Don vi dao tao thanh vien cb4
    ''' </summary>
    Public Property Don_vi_cb4 As String
        Get
            Return Me._Don_vi_cb4
        End Get
        Set(value As String)
            Me._Don_vi_cb4 = value
        End Set
    End Property
    Private _SDT_cb4 As String
    ''' <summary>
    ''' So dien thoai thanh vien cb4
    ''' </summary>
    Public Property SDT_cb4 As String
        Get
            Return Me._SDT_cb4
        End Get
        Set(value As String)
            Me._SDT_cb4 = value
        End Set
    End Property
    Private _Email_cb4 As String
    ''' <summary>
    ''' Email thanh vien cb4
    ''' </summary>
    Public Property Email_cb4 As String
        Get
            Return Me._Email_cb4
        End Get
        Set(value As String)
            Me._Email_cb4 = value
        End Set
    End Property
    Private _ID_chuc_danh_cb4 As Integer = 0
    ''' <summary>
    ''' Chuc danh can bo thanh vien cb4
    ''' </summary>
    Public Property ID_chuc_danh_cb4 As Integer
        Get
            Return Me._ID_chuc_danh_cb4
        End Get
        Set(value As Integer)
            Me._ID_chuc_danh_cb4 = value
        End Set
    End Property
    Private _Ngan_hang_cb4 As String
    ''' <summary>
    ''' ID tai khoan ngan hang thanh vien cb4
    ''' </summary>
    Public Property Ngan_hang_cb4 As String
        Get
            Return Me._Ngan_hang_cb4
        End Get
        Set(value As String)
            Me._Ngan_hang_cb4 = value
        End Set
    End Property
    Private _So_tai_khoan_cb4 As String
    ''' <summary>
    ''' So tai khoan thanh vien cb4
    ''' </summary>
    Public Property So_tai_khoan_cb4 As String
        Get
            Return Me._So_tai_khoan_cb4
        End Get
        Set(value As String)
            Me._So_tai_khoan_cb4 = value
        End Set
    End Property
    Private _Ma_so_thue_cb4 As String
    ''' <summary>
    ''' Ma so thue thanh vien cb4
    ''' </summary>
    Public Property Ma_so_thue_cb4 As String
        Get
            Return Me._Ma_so_thue_cb4
        End Get
        Set(value As String)
            Me._Ma_so_thue_cb4 = value
        End Set
    End Property
    ''' <summary>
    ''' cb5 is the last group. A sixth member would need a full new set of properties here and a
    ''' Danh_gia_cb6 on TELVILIOBaoVeDeCuong_DanhGia.
    ''' </summary>
    Private _Ma_cb5 As String
    ''' <summary>
    ''' Ma can bo thanh vien cb5
    ''' </summary>
    Public Property Ma_cb5 As String
        Get
            Return Me._Ma_cb5
        End Get
        Set(value As String)
            Me._Ma_cb5 = value
        End Set
    End Property
    Private _Ho_ten_cb5 As String
    ''' <summary>
    ''' Ho ten thanh vien cb5
    ''' </summary>
    Public Property Ho_ten_cb5 As String
        Get
            Return Me._Ho_ten_cb5
        End Get
        Set(value As String)
            Me._Ho_ten_cb5 = value
        End Set
    End Property
    Private _Don_vi_cb5 As String
    ''' <summary>
    ''' Don vi dao tao thanh vien cb5
    ''' </summary>
    Public Property Don_vi_cb5 As String
        Get
            Return Me._Don_vi_cb5
        End Get
        Set(value As String)
            Me._Don_vi_cb5 = value
        End Set
    End Property
    Private _SDT_cb5 As String
    ''' <summary>
    ''' So dien thoai thanh vien cb5
    ''' </summary>
    Public Property SDT_cb5 As String
        Get
            Return Me._SDT_cb5
        End Get
        Set(value As String)
            Me._SDT_cb5 = value
        End Set
    End Property
    Private _Email_cb5 As String
    ''' <summary>
    ''' Email thanh vien cb5
    ''' </summary>
    Public Property Email_cb5 As String
        Get
            Return Me._Email_cb5
        End Get
        Set(value As String)
            Me._Email_cb5 = value
        End Set
    End Property
    Private _ID_chuc_danh_cb5 As Integer = 0
    ''' <summary>
    ''' Chuc danh can bo thanh vien cb5
    ''' </summary>
    Public Property ID_chuc_danh_cb5 As Integer
        Get
            Return Me._ID_chuc_danh_cb5
        End Get
        Set(value As Integer)
            Me._ID_chuc_danh_cb5 = value
        End Set
    End Property
    Private _Ngan_hang_cb5 As String
    ''' <summary>
    ''' ID tai khoan ngan hang thanh vien cb5
    ''' </summary>
    Public Property Ngan_hang_cb5 As String
        Get
            Return Me._Ngan_hang_cb5
        End Get
        Set(value As String)
            Me._Ngan_hang_cb5 = value
        End Set
    End Property
    Private _So_tai_khoan_cb5 As String
    ''' <summary>
    ''' So tai khoan thanh vien cb5
    ''' </summary>
    Public Property So_tai_khoan_cb5 As String
        Get
            Return Me._So_tai_khoan_cb5
        End Get
        Set(value As String)
            Me._So_tai_khoan_cb5 = value
        End Set
    End Property
    Private _Ma_so_thue_cb5 As String
    ''' <summary>
    ''' Ma so thue thanh vien cb5
    ''' </summary>
    Public Property Ma_so_thue_cb5 As String
        Get
            Return Me._Ma_so_thue_cb5
        End Get
        Set(value As String)
            Me._Ma_so_thue_cb5 = value
        End Set
    End Property
End Class
