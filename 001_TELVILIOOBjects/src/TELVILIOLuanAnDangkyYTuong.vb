''' <summary>
''' Stores one record as fields behind plain properties: an Integer id, VN and EN codes and titles,
''' Noi_Dung_Tom_Tat, Nhan_xet_y_tuong, a String Id_sv, a Duyet flag, and two slots, cb1 and cb2,
''' with the same nine fields as in TELVILIOChuyenDeTongQuan_HoiDong. The constructor assigns every
''' field, giving each String "", so a new object never returns Nothing until a caller assigns
''' Nothing. Each property reads or writes one field through Me with no checks. Several property
''' names differ from their field names, so a search by field name alone misses the public name.
''' </summary>
Public Class TELVILIOLuanAnDangkyYTuong
    ''' <summary>
    ''' The String fields have no initializer, so this constructor is what turns them from Nothing
    ''' into "". The Integer and Boolean assignments repeat the defaults those fields already have.
    ''' </summary>
    Public Sub New()
        mID_LuanAn_YTuong = 0
        mMaLuanAn_VN = ""
        mTenLuanAn_VN = ""
        mMaLuanAn_EN = ""
        mTenLuanAn_EN = ""
        mNoiDungTomTat = ""
        ' Id_sv is set to "" like the other Strings, so a new object has an empty student id
        ' rather than Nothing.
        mID_sv = ""
        mMa_cb1 = ""
        mHo_ten_cb1 = ""
        mDon_vi_cb1 = ""
        mSDT_cb1 = ""
        mEmail_cb1 = ""
        ' The underscore-prefixed cb1 fields are set in the same block as the m-prefixed ones. A
        ' new slot field needs a line here too, or it starts as Nothing.
        _ID_chuc_danh_cb1 = 0
        _Ngan_hang_cb1 = ""
        _So_tai_khoan_cb1 = ""
        _Ma_so_thue_cb1 = ""
        mMa_cb2 = ""
        mHo_ten_cb2 = ""
        mDon_vi_cb2 = ""
        mSDT_cb2 = ""
        mEmail_cb2 = ""
        _ID_chuc_danh_cb2 = 0
        _Ngan_hang_cb2 = ""
        _So_tai_khoan_cb2 = ""
        _Ma_so_thue_cb2 = ""
        ' mHDuyet is set to False, the same as its default. It is exposed as Duyet.
        mHDuyet = False
        mNhanXetYTuong = ""
    End Sub
    ''' <summary>
    ''' The fields are declared after the constructor. Visual Basic does not depend on that order,
    ''' and the fields exist before New runs.
    ''' </summary>
    Dim mID_LuanAn_YTuong As Integer
    Dim mMaLuanAn_VN As String
    Dim mTenLuanAn_VN As String
    Dim mMaLuanAn_EN As String
    Dim mTenLuanAn_EN As String
    Dim mNoiDungTomTat As String
    ''' <summary>
    ''' The student id is a String, as is ID_sv in TELVILIODiemThuong.
    ''' </summary>
    Dim mID_sv As String
    ''' <summary>
    ''' Slot cb1's first five fields use the m prefix and its last four the underscore prefix. Slot
    ''' cb2 below uses the same split.
    ''' </summary>
    Dim mMa_cb1 As String
    Dim mHo_ten_cb1 As String
    Dim mDon_vi_cb1 As String
    Dim mSDT_cb1 As String
    Dim mEmail_cb1 As String
    Dim _ID_chuc_danh_cb1 As Integer
    Dim _Ngan_hang_cb1 As String
    Dim _So_tai_khoan_cb1 As String
    Dim _Ma_so_thue_cb1 As String
    Dim mMa_cb2 As String
    Dim mHo_ten_cb2 As String
    Dim mDon_vi_cb2 As String
    Dim mSDT_cb2 As String
    Dim mEmail_cb2 As String
    Dim _ID_chuc_danh_cb2 As Integer
    Dim _Ngan_hang_cb2 As String
    Dim _So_tai_khoan_cb2 As String
    Dim _Ma_so_thue_cb2 As String
    ''' <summary>
    ''' mHDuyet backs the Duyet property. Because the names differ, the property is found under
    ''' Duyet.
    ''' </summary>
    Dim mHDuyet As Boolean
    Dim mNhanXetYTuong As String

    ''' <summary>
    ''' The property names separate words with underscores while the fields run them together. For
    ''' example, Ma_Luan_An_VN is backed by mMaLuanAn_VN.
    ''' </summary>
    Public Property ID_Luan_An_Y_Tuong() As Integer
        Get
            Return Me.mID_LuanAn_YTuong
        End Get
        Set(ByVal Value As Integer)
            Me.mID_LuanAn_YTuong = Value
        End Set
    End Property
    Public Property Ma_Luan_An_VN() As String
        Get
            Return Me.mMaLuanAn_VN
        End Get
        Set(ByVal Value As String)
            Me.mMaLuanAn_VN = Value
        End Set
    End Property
    Public Property Ten_Luan_An_VN() As String
        Get
            Return Me.mTenLuanAn_VN
        End Get
        Set(ByVal Value As String)
            Me.mTenLuanAn_VN = Value
        End Set
    End Property
    Public Property Ma_Luan_An_EN() As String
        Get
            Return Me.mMaLuanAn_EN
        End Get
        Set(ByVal Value As String)
            Me.mMaLuanAn_EN = Value
        End Set
    End Property
    Public Property Ten_Luan_An_EN() As String
        Get
            Return Me.mTenLuanAn_EN
        End Get
        Set(ByVal Value As String)
            Me.mTenLuanAn_EN = Value
        End Set
    End Property
    Public Property Noi_Dung_Tom_Tat() As String
        Get
            Return Me.mNoiDungTomTat
        End Get
        Set(ByVal Value As String)
            Me.mNoiDungTomTat = Value
        End Set
    End Property
    ''' <summary>
    ''' Nhan_xet_y_tuong is declared last among the fields but is exposed here, before Id_sv.
    ''' Property order does not follow field order.
    ''' </summary>
    Public Property Nhan_xet_y_tuong() As String
        Get
            Return Me.mNhanXetYTuong
        End Get
        Set(ByVal Value As String)
            Me.mNhanXetYTuong = Value
        End Set
    End Property
    ''' <summary>
    ''' Id_sv has the same name as ID_sv in TELVILIODiemThuong, since Visual Basic ignores case, and
    ''' both are Strings.
    ''' </summary>
    Public Property Id_sv() As String
        Get
            Return Me.mID_sv
        End Get
        Set(ByVal Value As String)
            Me.mID_sv = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nothing through any String setter replaces the constructor's "". The no-Nothing
    ''' state lasts only until such an assignment.
    ''' </summary>
    Public Property Ma_cb1() As String
        Get
            Return Me.mMa_cb1
        End Get
        Set(ByVal Value As String)
            Me.mMa_cb1 = Value
        End Set
    End Property
    Public Property Ho_ten_cb1() As String
        Get
            Return Me.mHo_ten_cb1
        End Get
        Set(ByVal Value As String)
            Me.mHo_ten_cb1 = Value
        End Set
    End Property
    Public Property Don_vi_cb1() As String
        Get
            Return Me.mDon_vi_cb1
        End Get
        Set(ByVal Value As String)
            Me.mDon_vi_cb1 = Value
        End Set
    End Property
    Public Property SDT_cb1() As String
        Get
            Return Me.mSDT_cb1
        End Get
        Set(ByVal Value As String)
            Me.mSDT_cb1 = Value
        End Set
    End Property
    Public Property Email_cb1() As String
        Get
            Return Me.mEmail_cb1
        End Get
        Set(ByVal Value As String)
            Me.mEmail_cb1 = Value
        End Set
    End Property
    Public Property Ma_cb2() As String
        Get
            Return Me.mMa_cb2
        End Get
        Set(ByVal Value As String)
            Me.mMa_cb2 = Value
        End Set
    End Property
    Public Property Ho_ten_cb2() As String
        Get
            Return Me.mHo_ten_cb2
        End Get
        Set(ByVal Value As String)
            Me.mHo_ten_cb2 = Value
        End Set
    End Property
    Public Property Don_vi_cb2() As String
        Get
            Return Me.mDon_vi_cb2
        End Get
        Set(ByVal Value As String)
            Me.mDon_vi_cb2 = Value
        End Set
    End Property
    Public Property SDT_cb2() As String
        Get
            Return Me.mSDT_cb2
        End Get
        Set(ByVal Value As String)
            Me.mSDT_cb2 = Value
        End Set
    End Property
    Public Property Email_cb2() As String
        Get
            Return Me.mEmail_cb2
        End Get
        Set(ByVal Value As String)
            Me.mEmail_cb2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Duyet sits between the m-prefixed cb2 properties and the underscore-prefixed ones. Those
    ''' follow as a separate group, cb1 first and then cb2.
    ''' </summary>
    Public Property Duyet() As Boolean
        Get
            Return Me.mHDuyet
        End Get
        Set(ByVal Value As Boolean)
            Me.mHDuyet = Value
        End Set
    End Property
    ''' <summary>
    ''' ID_chuc_danh_cb1 starts at 0 from the constructor, which is also what an unfilled slot
    ''' reads.
    ''' </summary>
    Public Property ID_chuc_danh_cb1() As Integer
        Get
            Return Me._ID_chuc_danh_cb1
        End Get
        Set(ByVal Value As Integer)
            Me._ID_chuc_danh_cb1 = Value
        End Set
    End Property
    Public Property Ngan_hang_cb1() As String
        Get
            Return Me._Ngan_hang_cb1
        End Get
        Set(ByVal Value As String)
            Me._Ngan_hang_cb1 = Value
        End Set
    End Property
    Public Property So_tai_khoan_cb1() As String
        Get
            Return Me._So_tai_khoan_cb1
        End Get
        Set(ByVal Value As String)
            Me._So_tai_khoan_cb1 = Value
        End Set
    End Property
    Public Property Ma_so_thue_cb1() As String
        Get
            Return Me._Ma_so_thue_cb1
        End Get
        Set(ByVal Value As String)
            Me._Ma_so_thue_cb1 = Value
        End Set
    End Property
    ''' <summary>
    ''' The cb2 group mirrors the cb1 group just above, field for field.
    ''' </summary>
    Public Property ID_chuc_danh_cb2() As Integer
        Get
            Return Me._ID_chuc_danh_cb2
        End Get
        Set(ByVal Value As Integer)
            Me._ID_chuc_danh_cb2 = Value
        End Set
    End Property
    Public Property Ngan_hang_cb2() As String
        Get
            Return Me._Ngan_hang_cb2
        End Get
        Set(ByVal Value As String)
            Me._Ngan_hang_cb2 = Value
        End Set
    End Property
    Public Property So_tai_khoan_cb2() As String
        Get
            Return Me._So_tai_khoan_cb2
        End Get
        Set(ByVal Value As String)
            Me._So_tai_khoan_cb2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Ma_so_thue_cb2 is the last member. Like every String here, it returns "" unless a caller has
    ''' set another value or Nothing.
    ''' </summary>
    Public Property Ma_so_thue_cb2() As String
        Get
            Return Me._Ma_so_thue_cb2
        End Get
        Set(ByVal Value As String)
            Me._Ma_so_thue_cb2 = Value
        End Set
    End Property
End Class
