''' <summary>
''' Holds one imported row in private fields behind read/write properties that store and return
''' values unchanged, with no validation or calculation. The defaults matter because a caller that
''' sets only some fields gets them. Strings start as empty strings, counts and scores as 0, and
''' Hoc_ky as 1. Ky_phu and Khong_dat_mon_chung_chi start as False, while Dat_tien_do starts as
''' True.
''' </summary>
Public Class ImportDuLieuHocBong

#Region " Public Properties "
    Private mMa_sv As String = ""
    Public Property Ma_sv() As String
        Get
            Return mMa_sv
        End Get
        Set(ByVal Value As String)
            mMa_sv = Value
        End Set
    End Property

    Private mID_sv As String = ""
    Public Property ID_sv() As String
        Get
            Return mID_sv
        End Get
        Set(ByVal Value As String)
            mID_sv = Value
        End Set
    End Property

    ''' <summary>
    ''' This starts at 1 rather than 0, so an object built without setting Hoc_ky reports 1. No
    ''' range is enforced, so 0 or negative values are stored as given.
    ''' </summary>
    Private mHoc_ky As Integer = 1
    Public Property Hoc_ky() As Integer
        Get
            Return mHoc_ky
        End Get
        Set(ByVal Value As Integer)
            mHoc_ky = Value
        End Set
    End Property

    Private mNam_hoc As String = ""
    Public Property Nam_hoc() As String
        Get
            Return mNam_hoc
        End Get
        Set(ByVal Value As String)
            mNam_hoc = Value
        End Set
    End Property

    Private mKy_phu As Boolean = False
    Public Property Ky_phu() As Boolean
        Get
            Return mKy_phu
        End Get
        Set(ByVal Value As Boolean)
            mKy_phu = Value
        End Set
    End Property

    ''' <summary>
    ''' The four So_tc_ values are Double, so fractional values such as 2.5 are kept. Nothing checks
    ''' that they are non-negative or that So_tc_tich_luy is at least So_tc_hoc_tap.
    ''' </summary>
    Private mSo_tc_hoc_tap As Double = 0
    Public Property So_tc_hoc_tap() As Double
        Get
            Return mSo_tc_hoc_tap
        End Get
        Set(ByVal Value As Double)
            mSo_tc_hoc_tap = Value
        End Set
    End Property

    Private mSo_tc_tich_luy As Double = 0
    Public Property So_tc_tich_luy() As Double
        Get
            Return mSo_tc_tich_luy
        End Get
        Set(ByVal Value As Double)
            mSo_tc_tich_luy = Value
        End Set
    End Property

    Private mSo_tc_thi_lai As Double = 0
    Public Property So_tc_thi_lai() As Double
        Get
            Return mSo_tc_thi_lai
        End Get
        Set(ByVal Value As Double)
            mSo_tc_thi_lai = Value
        End Set
    End Property

    Private mSo_tc_hoc_lai As Double = 0
    Public Property So_tc_hoc_lai() As Double
        Get
            Return mSo_tc_hoc_lai
        End Get
        Set(ByVal Value As Double)
            mSo_tc_hoc_lai = Value
        End Set
    End Property

    ''' <summary>
    ''' TBCHT and TBCHT10 are stored separately, and nothing converts one into the other. Each must
    ''' be set by the caller, and changing one leaves the other stale.
    ''' </summary>
    Private mTBCHT As Double = 0
    Public Property TBCHT() As Double
        Get
            Return mTBCHT
        End Get
        Set(ByVal Value As Double)
            mTBCHT = Value
        End Set
    End Property

    Private mTBCHT10 As Double = 0
    Public Property TBCHT10() As Double
        Get
            Return mTBCHT10
        End Get
        Set(ByVal Value As Double)
            mTBCHT10 = Value
        End Set
    End Property

    ''' <summary>
    ''' ID_xep_loai_ht and ID_xep_loai_rl are plain Integers with 0 as their default, and they are
    ''' not derived from TBCHT or TBCRL here.
    ''' </summary>
    Private mID_xep_loai_ht As Integer = 0
    Public Property ID_xep_loai_ht() As Integer
        Get
            Return mID_xep_loai_ht
        End Get
        Set(ByVal Value As Integer)
            mID_xep_loai_ht = Value
        End Set
    End Property

    Private mTBCRL As Double = 0
    Public Property TBCRL() As Double
        Get
            Return mTBCRL
        End Get
        Set(ByVal Value As Double)
            mTBCRL = Value
        End Set
    End Property

    Private mID_xep_loai_rl As Integer = 0
    Public Property ID_xep_loai_rl() As Integer
        Get
            Return mID_xep_loai_rl
        End Get
        Set(ByVal Value As Integer)
            mID_xep_loai_rl = Value
        End Set
    End Property

    ''' <summary>
    ''' This defaults to True, unlike the other Booleans here, so a row that never sets it reports
    ''' True.
    ''' </summary>
    Private mDat_tien_do As Boolean = True
    Public Property Dat_tien_do() As Boolean
        Get
            Return mDat_tien_do
        End Get
        Set(ByVal Value As Boolean)
            mDat_tien_do = Value
        End Set
    End Property

    Private mKhong_dat_mon_chung_chi As Boolean = False
    Public Property Khong_dat_mon_chung_chi() As Boolean
        Get
            Return mKhong_dat_mon_chung_chi
        End Get
        Set(ByVal Value As Boolean)
            mKhong_dat_mon_chung_chi = Value
        End Set
    End Property

#End Region

End Class
