''' <summary>
''' Committee record for seven people, each a group of five String fields: Ma_, Ho_ten_,
''' Don_vi_, So_dien_thoai_ and Email_. The suffix is chu_tich, thu_ky, uy_vien1 to 3, or
''' phan_bien1 and 2. No field has an initializer, so Integers start at 0, Strings at Nothing
''' and Dates at Date.MinValue.
''' </summary>
Public Class TELVILIOBaoVeCoSo_HoiDong
    ''' <summary>
    ''' Key shared by name and type with TELVILIOBaoVeCoSo_DanhGia.ID_hoi_dong_bao_ve_co_so. It
    ''' reads 0 until assigned.
    ''' </summary>
    Private _ID_hoi_dong_bao_ve_co_so As Integer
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
    Private _ID_luan_an_y_tuong As Integer
    ''' <summary>
    ''' Dinh danh Y tuong luan an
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
    ''' The summary allows 1 or 2, but any Integer is stored. A new instance reads 0, which is
    ''' neither.
    ''' </summary>
    Private _Lan_bao_ve As Integer
    ''' <summary>
    ''' Lan bao ve 1/2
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
    ''' Held as text, so values compare character by character and keep any non-digit characters
    ''' or leading zeros. For example, "10" sorts before "9".
    ''' </summary>
    Private _So_quyet_dinh As String
    ''' <summary>
    ''' So quyet dinh thanh lap hoi dong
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
    ''' Reads Date.MinValue (1 January of year 1) until set, and that is not a real decision
    ''' date. Check for it before formatting or saving.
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
    ''' Nothing until set. The getter does not substitute an empty string.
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
    ''' Held as text beside the Date in Ngay_bao_ve, so the two are never combined or checked
    ''' against each other. Sorting these strings is by text, so "9:00" orders after "10:00"
    ''' unless hours are zero-padded.
    ''' </summary>
    Private _Thoi_gian As String
    ''' <summary>
    ''' Thoi gian bao ve (duoc sap xep)
    ''' </summary>
    Public Property Thoi_gian As String
        Get
            Return Me._Thoi_gian
        End Get
        Set(value As String)
            Me._Thoi_gian = value
        End Set
    End Property
    ''' <summary>
    ''' Date.MinValue until set, like Ngay_quyet_dinh. Nothing here keeps it on or after
    ''' Ngay_quyet_dinh.
    ''' </summary>
    Private _Ngay_bao_ve As Date
    ''' <summary>
    ''' Ngay du kien bao ve
    ''' </summary>
    Public Property Ngay_bao_ve As Date
        Get
            Return Me._Ngay_bao_ve
        End Get
        Set(value As Date)
            Me._Ngay_bao_ve = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until set.
    ''' </summary>
    Private _Dia_diem As String
    ''' <summary>
    ''' Dia diem toi bao ve
    ''' </summary>
    Public Property Dia_diem As String
        Get
            Return Me._Dia_diem
        End Get
        Set(value As String)
            Me._Dia_diem = value
        End Set
    End Property
    ''' <summary>
    ''' Start of the _chu_tich group. All seven groups repeat this five-field layout, so a field
    ''' added to one group has to be added to the other six to keep them uniform.
    ''' </summary>
    Private _Ma_chu_tich As String
    ''' <summary>
    ''' Ma chu tich
    ''' </summary>
    Public Property Ma_chu_tich As String
        Get
            Return Me._Ma_chu_tich
        End Get
        Set(value As String)
            Me._Ma_chu_tich = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until set. VB's &amp; treats Nothing as an empty string, but calling a String
    ''' method on it throws NullReferenceException.
    ''' </summary>
    Private _Ho_ten_chu_tich As String
    ''' <summary>
    ''' Ho ten chu tich
    ''' </summary>
    Public Property Ho_ten_chu_tich As String
        Get
            Return Me._Ho_ten_chu_tich
        End Get
        Set(value As String)
            Me._Ho_ten_chu_tich = value
        End Set
    End Property
    Private _Don_vi_chu_tich As String
    ''' <summary>
    ''' Don vi chu tich
    ''' </summary>
    Public Property Don_vi_chu_tich As String
        Get
            Return Me._Don_vi_chu_tich
        End Get
        Set(value As String)
            Me._Don_vi_chu_tich = value
        End Set
    End Property
    ''' <summary>
    ''' Kept as a String so a leading 0 survives, where a numeric type would drop it. No format
    ''' check is done here.
    ''' </summary>
    Private _So_dien_thoai_chu_tich As String
    ''' <summary>
    ''' So dien thoai chu tich
    ''' </summary>
    Public Property So_dien_thoai_chu_tich As String
        Get
            Return Me._So_dien_thoai_chu_tich
        End Get
        Set(value As String)
            Me._So_dien_thoai_chu_tich = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given, with no address format check.
    ''' </summary>
    Private _Email_chu_tich As String
    ''' <summary>
    ''' Email chu tich
    ''' </summary>
    Public Property Email_chu_tich As String
        Get
            Return Me._Email_chu_tich
        End Get
        Set(value As String)
            Me._Email_chu_tich = value
        End Set
    End Property
    ''' <summary>
    ''' The _thu_ky group follows the same five-field layout as _chu_tich.
    ''' </summary>
    Private _Ma_thu_ky As String
    ''' <summary>
    ''' Ma thu ky
    ''' </summary>
    Public Property Ma_thu_ky As String
        Get
            Return Me._Ma_thu_ky
        End Get
        Set(value As String)
            Me._Ma_thu_ky = value
        End Set
    End Property
    Private _Ho_ten_thu_ky As String
    ''' <summary>
    ''' Ho ten thu ky
    ''' </summary>
    Public Property Ho_ten_thu_ky As String
        Get
            Return Me._Ho_ten_thu_ky
        End Get
        Set(value As String)
            Me._Ho_ten_thu_ky = value
        End Set
    End Property
    Private _Don_vi_thu_ky As String
    ''' <summary>
    ''' Don vi thu ky
    ''' </summary>
    Public Property Don_vi_thu_ky As String
        Get
            Return Me._Don_vi_thu_ky
        End Get
        Set(value As String)
            Me._Don_vi_thu_ky = value
        End Set
    End Property
    Private _So_dien_thoai_thu_ky As String
    ''' <summary>
    ''' So dien thoai thu ky
    ''' </summary>
    Public Property So_dien_thoai_thu_ky As String
        Get
            Return Me._So_dien_thoai_thu_ky
        End Get
        Set(value As String)
            Me._So_dien_thoai_thu_ky = value
        End Set
    End Property
    Private _Email_thu_ky As String
    ''' <summary>
    ''' Email thu ky
    ''' </summary>
    Public Property Email_thu_ky As String
        Get
            Return Me._Email_thu_ky
        End Get
        Set(value As String)
            Me._Email_thu_ky = value
        End Set
    End Property
    ''' <summary>
    ''' _uy_vien1 to _uy_vien3 match the Danh_gia_uy_vien1 to 3 scores on
    ''' TELVILIOBaoVeCoSo_DanhGia by suffix only. Nothing in either class ties a score to a
    ''' person.
    ''' </summary>
    Private _Ma_uy_vien1 As String
    ''' <summary>
    ''' Ma uy vien 1
    ''' </summary>
    Public Property Ma_uy_vien1 As String
        Get
            Return Me._Ma_uy_vien1
        End Get
        Set(value As String)
            Me._Ma_uy_vien1 = value
        End Set
    End Property
    Private _Ho_ten_uy_vien1 As String
    ''' <summary>
    ''' Ho ten uy vien 1
    ''' </summary>
    Public Property Ho_ten_uy_vien1 As String
        Get
            Return Me._Ho_ten_uy_vien1
        End Get
        Set(value As String)
            Me._Ho_ten_uy_vien1 = value
        End Set
    End Property
    Private _Don_vi_uy_vien1 As String
    ''' <summary>
    ''' Don vi uy vien 1
    ''' </summary>
    Public Property Don_vi_uy_vien1 As String
        Get
            Return Me._Don_vi_uy_vien1
        End Get
        Set(value As String)
            Me._Don_vi_uy_vien1 = value
        End Set
    End Property
    Private _So_dien_thoai_uy_vien1 As String
    ''' <summary>
    ''' So dien thoai uy vien 1
    ''' </summary>
    Public Property So_dien_thoai_uy_vien1 As String
        Get
            Return Me._So_dien_thoai_uy_vien1
        End Get
        Set(value As String)
            Me._So_dien_thoai_uy_vien1 = value
        End Set
    End Property
    Private _Email_uy_vien1 As String
    ''' <summary>
    ''' Email uy vien 1
    ''' </summary>
    Public Property Email_uy_vien1 As String
        Get
            Return Me._Email_uy_vien1
        End Get
        Set(value As String)
            Me._Email_uy_vien1 = value
        End Set
    End Property
    Private _Ma_uy_vien2 As String
    ''' <summary>
    ''' Ma uy vien 2
    ''' </summary>
    Public Property Ma_uy_vien2 As String
        Get
            Return Me._Ma_uy_vien2
        End Get
        Set(value As String)
            Me._Ma_uy_vien2 = value
        End Set
    End Property
    Private _Ho_ten_uy_vien2 As String
    ''' <summary>
    ''' Ho ten uy vien 2
    ''' </summary>
    Public Property Ho_ten_uy_vien2 As String
        Get
            Return Me._Ho_ten_uy_vien2
        End Get
        Set(value As String)
            Me._Ho_ten_uy_vien2 = value
        End Set
    End Property
    Private _Don_vi_uy_vien2 As String
    ''' <summary>
    ''' Don vi uy vien 2
    ''' </summary>
    Public Property Don_vi_uy_vien2 As String
        Get
            Return Me._Don_vi_uy_vien2
        End Get
        Set(value As String)
            Me._Don_vi_uy_vien2 = value
        End Set
    End Property
    Private _So_dien_thoai_uy_vien2 As String
    ''' <summary>
    ''' So dien thoai uy vien 2
    ''' </summary>
    Public Property So_dien_thoai_uy_vien2 As String
        Get
            Return Me._So_dien_thoai_uy_vien2
        End Get
        Set(value As String)
            Me._So_dien_thoai_uy_vien2 = value
        End Set
    End Property
    Private _Email_uy_vien2 As String
    ''' <summary>
    ''' Email uy vien 2
    ''' </summary>
    Public Property Email_uy_vien2 As String
        Get
            Return Me._Email_uy_vien2
        End Get
        Set(value As String)
            Me._Email_uy_vien2 = value
        End Set
    End Property
    Private _Ma_uy_vien3 As String
    ''' <summary>
    ''' Ma uy vien 3
    ''' </summary>
    Public Property Ma_uy_vien3 As String
        Get
            Return Me._Ma_uy_vien3
        End Get
        Set(value As String)
            Me._Ma_uy_vien3 = value
        End Set
    End Property
    Private _Ho_ten_uy_vien3 As String
    ''' <summary>
    ''' Ho ten uy vien 3
    ''' </summary>
    Public Property Ho_ten_uy_vien3 As String
        Get
            Return Me._Ho_ten_uy_vien3
        End Get
        Set(value As String)
            Me._Ho_ten_uy_vien3 = value
        End Set
    End Property
    Private _Don_vi_uy_vien3 As String
    ''' <summary>
    ''' Don vi uy vien 3
    ''' </summary>
    Public Property Don_vi_uy_vien3 As String
        Get
            Return Me._Don_vi_uy_vien3
        End Get
        Set(value As String)
            Me._Don_vi_uy_vien3 = value
        End Set
    End Property
    Private _So_dien_thoai_uy_vien3 As String
    ''' <summary>
    ''' So dien thoai uy vien 3
    ''' </summary>
    Public Property So_dien_thoai_uy_vien3 As String
        Get
            Return Me._So_dien_thoai_uy_vien3
        End Get
        Set(value As String)
            Me._So_dien_thoai_uy_vien3 = value
        End Set
    End Property
    Private _Email_uy_vien3 As String
    ''' <summary>
    ''' Email uy vien 3
    ''' </summary>
    Public Property Email_uy_vien3 As String
        Get
            Return Me._Email_uy_vien3
        End Get
        Set(value As String)
            Me._Email_uy_vien3 = value
        End Set
    End Property
    ''' <summary>
    ''' _phan_bien1 and _phan_bien2 line up by suffix only with Danh_gia_phan_bien1 and 2 on
    ''' TELVILIOBaoVeCoSo_DanhGia.
    ''' </summary>
    Private _Ma_phan_bien1 As String
    ''' <summary>
    ''' Ma phan bien 1
    ''' </summary>
    Public Property Ma_phan_bien1 As String
        Get
            Return Me._Ma_phan_bien1
        End Get
        Set(value As String)
            Me._Ma_phan_bien1 = value
        End Set
    End Property
    Private _Ho_ten_phan_bien1 As String
    ''' <summary>
    ''' Ho ten phan bien 1
    ''' </summary>
    Public Property Ho_ten_phan_bien1 As String
        Get
            Return Me._Ho_ten_phan_bien1
        End Get
        Set(value As String)
            Me._Ho_ten_phan_bien1 = value
        End Set
    End Property
    Private _Don_vi_phan_bien1 As String
    ''' <summary>
    ''' Don vi phan bien 1
    ''' </summary>
    Public Property Don_vi_phan_bien1 As String
        Get
            Return Me._Don_vi_phan_bien1
        End Get
        Set(value As String)
            Me._Don_vi_phan_bien1 = value
        End Set
    End Property
    Private _So_dien_thoai_phan_bien1 As String
    ''' <summary>
    ''' So dien thoai phan bien 1
    ''' </summary>
    Public Property So_dien_thoai_phan_bien1 As String
        Get
            Return Me._So_dien_thoai_phan_bien1
        End Get
        Set(value As String)
            Me._So_dien_thoai_phan_bien1 = value
        End Set
    End Property
    Private _Email_phan_bien1 As String
    ''' <summary>
    ''' Email phan bien 1
    ''' </summary>
    Public Property Email_phan_bien1 As String
        Get
            Return Me._Email_phan_bien1
        End Get
        Set(value As String)
            Me._Email_phan_bien1 = value
        End Set
    End Property
    Private _Ma_phan_bien2 As String
    ''' <summary>
    ''' Ma phan bien 2
    ''' </summary>
    Public Property Ma_phan_bien2 As String
        Get
            Return Me._Ma_phan_bien2
        End Get
        Set(value As String)
            Me._Ma_phan_bien2 = value
        End Set
    End Property
    Private _Ho_ten_phan_bien2 As String
    ''' <summary>
    ''' Ho ten phan bien 2
    ''' </summary>
    Public Property Ho_ten_phan_bien2 As String
        Get
            Return Me._Ho_ten_phan_bien2
        End Get
        Set(value As String)
            Me._Ho_ten_phan_bien2 = value
        End Set
    End Property
    Private _Don_vi_phan_bien2 As String
    ''' <summary>
    ''' Don vi phan bien 2
    ''' </summary>
    Public Property Don_vi_phan_bien2 As String
        Get
            Return Me._Don_vi_phan_bien2
        End Get
        Set(value As String)
            Me._Don_vi_phan_bien2 = value
        End Set
    End Property
    Private _So_dien_thoai_phan_bien2 As String
    ''' <summary>
    ''' So dien thoai phan bien 2
    ''' </summary>
    Public Property So_dien_thoai_phan_bien2 As String
        Get
            Return Me._So_dien_thoai_phan_bien2
        End Get
        Set(value As String)
            Me._So_dien_thoai_phan_bien2 = value
        End Set
    End Property
    Private _Email_phan_bien2 As String
    ''' <summary>
    ''' Email phan bien 2
    ''' </summary>
    Public Property Email_phan_bien2 As String
        Get
            Return Me._Email_phan_bien2
        End Get
        Set(value As String)
            Me._Email_phan_bien2 = value
        End Set
    End Property
End Class
