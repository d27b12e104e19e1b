''' <summary>
''' Council that assesses a candidate's topic report, with three staff slots, cb1 to cb3. Its shape
''' matches TELVILIOChuyenDe1_HoiDong field for field, but the two are separate types and cannot be
''' assigned to each other. A change to one usually has to be made in the other.
''' </summary>
Public Class TELVILIOChuyenDe2_HoiDong


  
    ''' <summary>
    ''' Key that TELVILIOChuyenDe2_DanhGia.ID_chuyen_de_hoi_dong refers to; reads 0 until set.
    ''' </summary>
    Private _ID_chuyen_de_hoi_dong As Integer
    Public Property ID_chuyen_de_hoi_dong() As Integer
        Get
            Return Me._ID_chuyen_de_hoi_dong
        End Get
        Set(ByVal value As Integer)
            Me._ID_chuyen_de_hoi_dong = value
        End Set
    End Property


    ''' <summary>
    ''' Integer reference stored by value only; 0 until set, and the record it names is never loaded
    ''' or checked here.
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
    ''' Accepts any Integer, including 0, negative values or a value repeated across instances.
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
    ''' String, so the text is kept exactly as typed; Nothing until assigned.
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
    ''' Date cannot be Nothing, so an unset value reads Date.MinValue, and a missing-date test has
    ''' to compare against it.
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
    ''' Plain String; nothing in the class opens or verifies what it holds.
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
    ''' Slot fields are set one by one: assigning Ma_cb1 leaves Ho_ten_cb1 and the other seven cb1
    ''' fields untouched, so a caller filling a slot sets all nine.
    ''' </summary>
    Private _Ma_cb1 As String
    Public Property Ma_cb1() As String
        Get
            Return Me._Ma_cb1
        End Get
        Set(ByVal value As String)
            Me._Ma_cb1 = value
        End Set
    End Property

    Private _Ho_ten_cb1 As String
    Public Property Ho_ten_cb1() As String
        Get
            Return Me._Ho_ten_cb1
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_cb1 = value
        End Set
    End Property

    Private _Don_vi_cb1 As String
    Public Property Don_vi_cb1() As String
        Get
            Return Me._Don_vi_cb1
        End Get
        Set(ByVal value As String)
            Me._Don_vi_cb1 = value
        End Set
    End Property


    ''' <summary>
    ''' SDT_ naming matches TELVILIOChuyenDe1_HoiDong but not the So_dien_thoai_ fields of
    ''' TELVILIOBaoVeLuanAn_CapTruong_HoiDong, so copying between those classes needs a manual name
    ''' mapping.
    ''' </summary>
    Private _SDT_cb1 As String
    Public Property SDT_cb1() As String
        Get
            Return Me._SDT_cb1
        End Get
        Set(ByVal value As String)
            Me._SDT_cb1 = value
        End Set
    End Property

    ''' <summary>
    ''' No format check; any text, including Nothing, is stored.
    ''' </summary>
    Private _Email_cb1 As String
    Public Property Email_cb1() As String
        Get
            Return Me._Email_cb1
        End Get
        Set(ByVal value As String)
            Me._Email_cb1 = value
        End Set
    End Property

    ''' <summary>
    ''' Initialised to 0, the Integer default, which is none of the codes in the remarks below. The
    ''' setter stores any Integer, not only those codes.
    ''' </summary>
    Private _ID_chuc_danh_cb1 As Integer = 0

    ''' <summary>
    ''' ID của chức danh cán bộ 1 trong hội đồng (trích từ TELVILIO.Categories.TELVILIOChucDanhTrongHoiDong)
    ''' </summary>
    ''' <remarks>
    ''' 1: Chủ tịch
    ''' 2: Thư ký
    ''' 3: Ủy viên
    ''' </remarks>
    Public Property ID_chuc_danh_cb1() As Integer
        Get
            Return Me._ID_chuc_danh_cb1
        End Get
        Set(ByVal value As Integer)
            Me._ID_chuc_danh_cb1 = value
        End Set
    End Property


    ''' <summary>
    ''' Account, bank and tax fields are Strings, so leading zeros stay as typed; each is Nothing
    ''' until set.
    ''' </summary>
    Private _Ngan_hang_cb1 As String
    Public Property Ngan_hang_cb1() As String
        Get
            Return Me._Ngan_hang_cb1
        End Get
        Set(ByVal value As String)
            Me._Ngan_hang_cb1 = value
        End Set
    End Property

    Private _So_tai_khoan_cb1 As String
    Public Property So_tai_khoan_cb1() As String
        Get
            Return Me._So_tai_khoan_cb1
        End Get
        Set(ByVal value As String)
            Me._So_tai_khoan_cb1 = value
        End Set
    End Property

    Private _Ma_so_thue_cb1 As String
    Public Property Ma_so_thue_cb1() As String
        Get
            Return Me._Ma_so_thue_cb1
        End Get
        Set(ByVal value As String)
            Me._Ma_so_thue_cb1 = value
        End Set
    End Property


    ''' <summary>
    ''' Second slot, same nine fields; it pairs by number with Danh_gia_cb2 in
    ''' TELVILIOChuyenDe2_DanhGia.
    ''' </summary>
    Private _Ma_cb2 As String
    Public Property Ma_cb2() As String
        Get
            Return Me._Ma_cb2
        End Get
        Set(ByVal value As String)
            Me._Ma_cb2 = value
        End Set
    End Property

    Private _Ho_ten_cb2 As String
    Public Property Ho_ten_cb2() As String
        Get
            Return Me._Ho_ten_cb2
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_cb2 = value
        End Set
    End Property

    Private _Don_vi_cb2 As String
    ''' <summary>
    ''' Free text per slot; no link to another record is kept.
    ''' </summary>
    Public Property Don_vi_cb2() As String
        Get
            Return Me._Don_vi_cb2
        End Get
        Set(ByVal value As String)
            Me._Don_vi_cb2 = value
        End Set
    End Property


    ''' <summary>
    ''' Phone and email for slot two take any text without a format check.
    ''' </summary>
    Private _SDT_cb2 As String
    Public Property SDT_cb2() As String
        Get
            Return Me._SDT_cb2
        End Get
        Set(ByVal value As String)
            Me._SDT_cb2 = value
        End Set
    End Property

    Private _Email_cb2 As String
    Public Property Email_cb2() As String
        Get
            Return Me._Email_cb2
        End Get
        Set(ByVal value As String)
            Me._Email_cb2 = value
        End Set
    End Property

    ''' <summary>
    ''' Slot codes are not checked against each other, so two slots may both hold 3, or all three
    ''' may stay 0.
    ''' </summary>
    Private _ID_chuc_danh_cb2 As Integer = 0

    ''' <summary>
    ''' ID của chức danh cán bộ 2 trong hội đồng (trích từ TELVILIO.Categories.TELVILIOChucDanhTrongHoiDong)
    ''' </summary>
    ''' <remarks>
    ''' 1: Chủ tịch
    ''' 2: Thư ký
    ''' 3: Ủy viên
    ''' </remarks>
    Public Property ID_chuc_danh_cb2() As Integer
        Get
            Return Me._ID_chuc_danh_cb2
        End Get
        Set(ByVal value As Integer)
            Me._ID_chuc_danh_cb2 = value
        End Set
    End Property


    ''' <summary>
    ''' Replacing Ma_cb2 does not clear these fields, so an earlier person's bank details remain
    ''' until they too are reassigned.
    ''' </summary>
    Private _Ngan_hang_cb2 As String
    Public Property Ngan_hang_cb2() As String
        Get
            Return Me._Ngan_hang_cb2
        End Get
        Set(ByVal value As String)
            Me._Ngan_hang_cb2 = value
        End Set
    End Property

    Private _So_tai_khoan_cb2 As String
    Public Property So_tai_khoan_cb2() As String
        Get
            Return Me._So_tai_khoan_cb2
        End Get
        Set(ByVal value As String)
            Me._So_tai_khoan_cb2 = value
        End Set
    End Property

    Private _Ma_so_thue_cb2 As String
    Public Property Ma_so_thue_cb2() As String
        Get
            Return Me._Ma_so_thue_cb2
        End Get
        Set(ByVal value As String)
            Me._Ma_so_thue_cb2 = value
        End Set
    End Property


    ''' <summary>
    ''' Third slot, same layout; it pairs by number with Danh_gia_cb3 in TELVILIOChuyenDe2_DanhGia.
    ''' </summary>
    Private _Ma_cb3 As String
    Public Property Ma_cb3() As String
        Get
            Return Me._Ma_cb3
        End Get
        Set(ByVal value As String)
            Me._Ma_cb3 = value
        End Set
    End Property

    ''' <summary>
    ''' Slots are numbered fields, not a list, so code covering all members names cb1, cb2 and cb3
    ''' one by one. Reading Ho_ten_cb2 in place of Ho_ten_cb3 still compiles.
    ''' </summary>
    Private _Ho_ten_cb3 As String
    Public Property Ho_ten_cb3() As String
        Get
            Return Me._Ho_ten_cb3
        End Get
        Set(ByVal value As String)
            Me._Ho_ten_cb3 = value
        End Set
    End Property

    Private _Don_vi_cb3 As String
    Public Property Don_vi_cb3() As String
        Get
            Return Me._Don_vi_cb3
        End Get
        Set(ByVal value As String)
            Me._Don_vi_cb3 = value
        End Set
    End Property


    ''' <summary>
    ''' Same unchecked String rules as the other slots.
    ''' </summary>
    Private _SDT_cb3 As String
    Public Property SDT_cb3() As String
        Get
            Return Me._SDT_cb3
        End Get
        Set(ByVal value As String)
            Me._SDT_cb3 = value
        End Set
    End Property

    Private _Email_cb3 As String
    Public Property Email_cb3() As String
        Get
            Return Me._Email_cb3
        End Get
        Set(ByVal value As String)
            Me._Email_cb3 = value
        End Set
    End Property

    ''' <summary>
    ''' Same 0 default as cb1 and cb2. ID_chuc_danh_cb1 = 1, cb2 = 2, cb3 = 3 is allowed but not
    ''' enforced.
    ''' </summary>
    Private _ID_chuc_danh_cb3 As Integer = 0

    ''' <summary>
    ''' ID của chức danh cán bộ 3 trong hội đồng (trích từ TELVILIO.Categories.TELVILIOChucDanhTrongHoiDong)
    ''' </summary>
    ''' <remarks>
    ''' 1: Chủ tịch
    ''' 2: Thư ký
    ''' 3: Ủy viên
    ''' </remarks>
    Public Property ID_chuc_danh_cb3() As Integer
        Get
            Return Me._ID_chuc_danh_cb3
        End Get
        Set(ByVal value As Integer)
            Me._ID_chuc_danh_cb3 = value
        End Set
    End Property


    ''' <summary>
    ''' Slot three's account fields start as Nothing and are independent of Ma_cb3.
    ''' </summary>
    Private _Ngan_hang_cb3 As String
    Public Property Ngan_hang_cb3() As String
        Get
            Return Me._Ngan_hang_cb3
        End Get
        Set(ByVal value As String)
            Me._Ngan_hang_cb3 = value
        End Set
    End Property

    Private _So_tai_khoan_cb3 As String
    Public Property So_tai_khoan_cb3() As String
        Get
            Return Me._So_tai_khoan_cb3
        End Get
        Set(ByVal value As String)
            Me._So_tai_khoan_cb3 = value
        End Set
    End Property

    ''' <summary>
    ''' Final member. Without Equals or a copy method, instances compare by reference, and
    ''' converting to TELVILIOChuyenDe1_HoiDong means copying each property in turn.
    ''' </summary>
    Private _Ma_so_thue_cb3 As String
    Public Property Ma_so_thue_cb3() As String
        Get
            Return Me._Ma_so_thue_cb3
        End Get
        Set(ByVal value As String)
            Me._Ma_so_thue_cb3 = value
        End Set
    End Property

End Class
