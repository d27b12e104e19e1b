''' <summary>
''' Holds one council record as a flat set of get/set properties, each backed by its own private
''' field, with no validation, events or derived values. Data enters only through the setters and
''' comes back unchanged through the getters, so no call order is needed and any field may be read
''' before it is set. Unset strings read Nothing, integers 0 and dates Date.MinValue, and callers
''' that format or store an instance have to handle those values. An instance is the council side of
''' the pairing with TELVILIOBaoVeLuanAn_CapTruong_DanhGia, and neither class enforces that pairing.
''' </summary>
Public Class TELVILIOBaoVeLuanAn_CapTruong_HoiDong


    ''' <summary>
    ''' Key that TELVILIOBaoVeLuanAn_CapTruong_DanhGia.ID_hoi_dong_bao_ve_truong points back to. A
    ''' new instance reads 0 until a value is set.
    ''' </summary>
    Private _ID_hoi_dong_bao_ve_truong As Integer
    ''' <summary>
    ''' Plain get/set with no check. The same value may be given to several instances, and nothing
    ''' here prevents two councils from sharing a key.
    ''' </summary>
    Public Property ID_hoi_dong_bao_ve_truong() As Integer
        Get
            Return Me._ID_hoi_dong_bao_ve_truong
        End Get
        Set(ByVal value As Integer)
            Me._ID_hoi_dong_bao_ve_truong = value
        End Set
    End Property
    ''' <summary>
    ''' Bare Integer with no range check, so 0, negative and repeated values are all stored as
    ''' given; 0 is also what a new instance reads.
    ''' </summary>
    Private _Lan_bao_ve As Integer
    Public Property Lan_bao_ve() As Integer
        Get
            Return Me._Lan_bao_ve
        End Get
        Set(ByVal value As Integer)
            Me._Lan_bao_ve = value
        End Set
    End Property


    ''' <summary>
    ''' Another Integer reference held by value only; the class does not load or check the record it
    ''' names.
    ''' </summary>
    Private _ID_luan_an_y_tuong As Integer
    Public Property ID_luan_an_y_tuong() As Integer
        Get
            Return Me._ID_luan_an_y_tuong
        End Get
        Set(ByVal value As Integer)
            Me._ID_luan_an_y_tuong = value
        End Set
    End Property


    ''' <summary>
    ''' Kept as a String, so the text stays exactly as typed. It is Nothing, not an empty string,
    ''' until assigned.
    ''' </summary>
    Private _So_quyet_dinh As String
    Public Property So_quyet_dinh() As String
        Get
            Return Me._So_quyet_dinh
        End Get
        Set(ByVal value As String)
            Me._So_quyet_dinh = value
        End Set
    End Property

    ''' <summary>
    ''' Date is a value type, so an unset Ngay_quyet_dinh reads Date.MinValue rather than Nothing. A
    ''' test for a missing date has to compare against that value.
    ''' </summary>
    Private _Ngay_quyet_dinh As Date
    Public Property Ngay_quyet_dinh() As Date
        Get
            Return Me._Ngay_quyet_dinh
        End Get
        Set(ByVal value As Date)
            Me._Ngay_quyet_dinh = value
        End Set
    End Property

    ''' <summary>
    ''' Free text, kept apart from the Date in Ngay_bao_ve below; the class neither parses it nor
    ''' combines the two.
    ''' </summary>
    Private _Thoi_gian As String
    Public Property Thoi_gian() As String
        Get
            Return Me._Thoi_gian
        End Get
        Set(ByVal value As String)
            Me._Thoi_gian = value
        End Set
    End Property

    ''' <summary>
    ''' Same Date.MinValue default as Ngay_quyet_dinh. No order between the two dates is enforced,
    ''' so Ngay_bao_ve may hold the earlier value.
    ''' </summary>
    Private _Ngay_bao_ve As Date
    Public Property Ngay_bao_ve() As Date
        Get
            Return Me._Ngay_bao_ve
        End Get
        Set(ByVal value As Date)
            Me._Ngay_bao_ve = value
        End Set
    End Property

    ''' <summary>
    ''' Free text with no length or format limit; Nothing until assigned.
    ''' </summary>
    Private _Dia_diem As String
    Public Property Dia_diem() As String
        Get
            Return Me._Dia_diem
        End Get
        Set(ByVal value As String)
            Me._Dia_diem = value
        End Set
    End Property
    ''' <summary>
    ''' Plain String; the class neither opens nor checks whatever it names.
    ''' </summary>
    Private _File_dinh_kem As String
    Public Property File_dinh_kem() As String
        Get
            Return Me._File_dinh_kem
        End Get
        Set(ByVal value As String)
            Me._File_dinh_kem = value
        End Set
    End Property


    ''' <summary>
    ''' Each seat (chu_tich, thu_ky, uy_vien1, uy_vien2, phan_bien1 to phan_bien3) repeats the same
    ''' five fields: Ma, Ho_ten, Don_vi, So_dien_thoai, Email. The seven seats pair one-to-one with
    ''' the seven Danh_gia_ flags in TELVILIOBaoVeLuanAn_CapTruong_DanhGia, so adding, removing or
    ''' renaming a seat means changing both classes.
    ''' </summary>
    Private _Ma_chu_tich As String
    ''' <summary>
    ''' Seat fields are independent: setting Ma_chu_tich fills none of the other four chu_tich
    ''' fields, so a caller placing a person in a seat must set all five.
    ''' </summary>
    Public Property Ma_chu_tich() As String
        Get
            Return Me._Ma_chu_tich
        End Get
        Set(ByVal value As String)
            Me._Ma_chu_tich = value
        End Set
    End Property

    ''' <summary>
    ''' Ho_ten_ fields take any text, and nothing checks them against the matching Ma_ field.
    ''' </summary>
    Private _Ho_ten_chu_tich As String
    Public Property Ho_ten_chu_tich() As String
        Get
            Return Me._Ho_ten_chu_tich
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_chu_tich = value
        End Set
    End Property

    Private _Don_vi_chu_tich As String
    Public Property Don_vi_chu_tich() As String
        Get
            Return Me._Don_vi_chu_tich
        End Get
        Set(ByVal value As String)
            Me._Don_vi_chu_tich = value
        End Set
    End Property

    ''' <summary>
    ''' Phone numbers are Strings, so leading zeros and a leading plus sign are kept; no format
    ''' check runs.
    ''' </summary>
    Private _So_dien_thoai_chu_tich As String
    Public Property So_dien_thoai_chu_tich() As String
        Get
            Return Me._So_dien_thoai_chu_tich
        End Get
        Set(ByVal value As String)
            Me._So_dien_thoai_chu_tich = value
        End Set
    End Property

    ''' <summary>
    ''' Any text is accepted here, including Nothing; no address format is checked.
    ''' </summary>
    Private _Email_chu_tich As String
    Public Property Email_chu_tich() As String
        Get
            Return Me._Email_chu_tich
        End Get
        Set(ByVal value As String)
            Me._Email_chu_tich = value
        End Set
    End Property


    ''' <summary>
    ''' The thu_ky block repeats the chu_tich layout field for field. Nothing stops two blocks from
    ''' holding the same Ma_ value, for example Ma_chu_tich and Ma_thu_ky being equal.
    ''' </summary>
    Private _Ma_thu_ky As String
    Public Property Ma_thu_ky() As String
        Get
            Return Me._Ma_thu_ky
        End Get
        Set(ByVal value As String)
            Me._Ma_thu_ky = value
        End Set
    End Property

    Private _Ho_ten_thu_ky As String
    Public Property Ho_ten_thu_ky() As String
        Get
            Return Me._Ho_ten_thu_ky
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_thu_ky = value
        End Set
    End Property

    ''' <summary>
    ''' Don_vi_ fields are free text per seat, not links to another record.
    ''' </summary>
    Private _Don_vi_thu_ky As String
    Public Property Don_vi_thu_ky() As String
        Get
            Return Me._Don_vi_thu_ky
        End Get
        Set(ByVal value As String)
            Me._Don_vi_thu_ky = value
        End Set
    End Property

    Private _So_dien_thoai_thu_ky As String
    Public Property So_dien_thoai_thu_ky() As String
        Get
            Return Me._So_dien_thoai_thu_ky
        End Get
        Set(ByVal value As String)
            Me._So_dien_thoai_thu_ky = value
        End Set
    End Property

    Private _Email_thu_ky As String
    Public Property Email_thu_ky() As String
        Get
            Return Me._Email_thu_ky
        End Get
        Set(ByVal value As String)
            Me._Email_thu_ky = value
        End Set
    End Property


    ''' <summary>
    ''' uy_vien1 and uy_vien2 are fixed numbered blocks rather than a collection. The number of such
    ''' seats is therefore set by the type itself, and changing it means editing this class and the
    ''' evaluation class.
    ''' </summary>
    Private _Ma_uy_vien1 As String
    Public Property Ma_uy_vien1() As String
        Get
            Return Me._Ma_uy_vien1
        End Get
        Set(ByVal value As String)
            Me._Ma_uy_vien1 = value
        End Set
    End Property

    Private _Ho_ten_uy_vien1 As String
    Public Property Ho_ten_uy_vien1() As String
        Get
            Return Me._Ho_ten_uy_vien1
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_uy_vien1 = value
        End Set
    End Property

    Private _Don_vi_uy_vien1 As String
    Public Property Don_vi_uy_vien1() As String
        Get
            Return Me._Don_vi_uy_vien1
        End Get
        Set(ByVal value As String)
            Me._Don_vi_uy_vien1 = value
        End Set
    End Property

    Private _So_dien_thoai_uy_vien1 As String
    Public Property So_dien_thoai_uy_vien1() As String
        Get
            Return Me._So_dien_thoai_uy_vien1
        End Get
        Set(ByVal value As String)
            Me._So_dien_thoai_uy_vien1 = value
        End Set
    End Property

    Private _Email_uy_vien1 As String
    Public Property Email_uy_vien1() As String
        Get
            Return Me._Email_uy_vien1
        End Get
        Set(ByVal value As String)
            Me._Email_uy_vien1 = value
        End Set
    End Property


    ''' <summary>
    ''' Second uy_vien block, with the same five fields kept apart from uy_vien1. Swapping two
    ''' members means swapping all five pairs of properties.
    ''' </summary>
    Private _Ma_uy_vien2 As String
    Public Property Ma_uy_vien2() As String
        Get
            Return Me._Ma_uy_vien2
        End Get
        Set(ByVal value As String)
            Me._Ma_uy_vien2 = value
        End Set
    End Property

    Private _Ho_ten_uy_vien2 As String
    Public Property Ho_ten_uy_vien2() As String
        Get
            Return Me._Ho_ten_uy_vien2
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_uy_vien2 = value
        End Set
    End Property

    Private _Don_vi_uy_vien2 As String
    Public Property Don_vi_uy_vien2() As String
        Get
            Return Me._Don_vi_uy_vien2
        End Get
        Set(ByVal value As String)
            Me._Don_vi_uy_vien2 = value
        End Set
    End Property

    Private _So_dien_thoai_uy_vien2 As String
    Public Property So_dien_thoai_uy_vien2() As String
        Get
            Return Me._So_dien_thoai_uy_vien2
        End Get
        Set(ByVal value As String)
            Me._So_dien_thoai_uy_vien2 = value
        End Set
    End Property

    Private _Email_uy_vien2 As String
    Public Property Email_uy_vien2() As String
        Get
            Return Me._Email_uy_vien2
        End Get
        Set(ByVal value As String)
            Me._Email_uy_vien2 = value
        End Set
    End Property

    ''' <summary>
    ''' phan_bien1 to phan_bien3 are also three fixed blocks. Code that visits every seat has to
    ''' name each property, for example reading Ma_phan_bien1, Ma_phan_bien2 and Ma_phan_bien3 in
    ''' turn.
    ''' </summary>
    Private _Ma_phan_bien1 As String
    Public Property Ma_phan_bien1() As String
        Get
            Return Me._Ma_phan_bien1
        End Get
        Set(ByVal value As String)
            Me._Ma_phan_bien1 = value
        End Set
    End Property

    Private _Ho_ten_phan_bien1 As String
    Public Property Ho_ten_phan_bien1() As String
        Get
            Return Me._Ho_ten_phan_bien1
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_phan_bien1 = value
        End Set
    End Property

    ''' <summary>
    ''' The blocks sit side by side without grouping. A slip such as using Don_vi_phan_bien1 where
    ''' phan_bien2 was meant compiles and quietly fills the wrong seat.
    ''' </summary>
    Private _Don_vi_phan_bien1 As String
    Public Property Don_vi_phan_bien1() As String
        Get
            Return Me._Don_vi_phan_bien1
        End Get
        Set(ByVal value As String)
            Me._Don_vi_phan_bien1 = value
        End Set
    End Property

    Private _So_dien_thoai_phan_bien1 As String
    Public Property So_dien_thoai_phan_bien1() As String
        Get
            Return Me._So_dien_thoai_phan_bien1
        End Get
        Set(ByVal value As String)
            Me._So_dien_thoai_phan_bien1 = value
        End Set
    End Property

    Private _Email_phan_bien1 As String
    Public Property Email_phan_bien1() As String
        Get
            Return Me._Email_phan_bien1
        End Get
        Set(ByVal value As String)
            Me._Email_phan_bien1 = value
        End Set
    End Property

    ''' <summary>
    ''' Second phan_bien block. Like every seat field it starts as Nothing, so an empty seat reads
    ''' Nothing in all five properties.
    ''' </summary>
    Private _Ma_phan_bien2 As String
    Public Property Ma_phan_bien2() As String
        Get
            Return Me._Ma_phan_bien2
        End Get
        Set(ByVal value As String)
            Me._Ma_phan_bien2 = value
        End Set
    End Property

    Private _Ho_ten_phan_bien2 As String
    Public Property Ho_ten_phan_bien2() As String
        Get
            Return Me._Ho_ten_phan_bien2
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_phan_bien2 = value
        End Set
    End Property

    Private _Don_vi_phan_bien2 As String
    Public Property Don_vi_phan_bien2() As String
        Get
            Return Me._Don_vi_phan_bien2
        End Get
        Set(ByVal value As String)
            Me._Don_vi_phan_bien2 = value
        End Set
    End Property

    Private _So_dien_thoai_phan_bien2 As String
    Public Property So_dien_thoai_phan_bien2() As String
        Get
            Return Me._So_dien_thoai_phan_bien2
        End Get
        Set(ByVal value As String)
            Me._So_dien_thoai_phan_bien2 = value
        End Set
    End Property

    Private _Email_phan_bien2 As String
    Public Property Email_phan_bien2() As String
        Get
            Return Me._Email_phan_bien2
        End Get
        Set(ByVal value As String)
            Me._Email_phan_bien2 = value
        End Set
    End Property


    ''' <summary>
    ''' Last seat block; its five fields pair with Danh_gia_phan_bien3 in
    ''' TELVILIOBaoVeLuanAn_CapTruong_DanhGia.
    ''' </summary>
    Private _Ma_phan_bien3 As String
    Public Property Ma_phan_bien3() As String
        Get
            Return Me._Ma_phan_bien3
        End Get
        Set(ByVal value As String)
            Me._Ma_phan_bien3 = value
        End Set
    End Property

    Private _Ho_ten_phan_bien3 As String
    Public Property Ho_ten_phan_bien3() As String
        Get
            Return Me._Ho_ten_phan_bien3
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_phan_bien3 = value
        End Set
    End Property

    Private _Don_vi_phan_bien3 As String
    Public Property Don_vi_phan_bien3() As String
        Get
            Return Me._Don_vi_phan_bien3
        End Get
        Set(ByVal value As String)
            Me._Don_vi_phan_bien3 = value
        End Set
    End Property

    Private _So_dien_thoai_phan_bien3 As String
    Public Property So_dien_thoai_phan_bien3() As String
        Get
            Return Me._So_dien_thoai_phan_bien3
        End Get
        Set(ByVal value As String)
            Me._So_dien_thoai_phan_bien3 = value
        End Set
    End Property

    ''' <summary>
    ''' Final member. The class defines no Equals, ToString or copy method, so two instances with
    ''' identical fields still compare unequal by reference.
    ''' </summary>
    Private _Email_phan_bien3 As String
    Public Property Email_phan_bien3() As String
        Get
            Return Me._Email_phan_bien3
        End Get
        Set(ByVal value As String)
            Me._Email_phan_bien3 = value
        End Set
    End Property

End Class
