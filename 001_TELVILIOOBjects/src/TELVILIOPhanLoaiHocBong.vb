''' <summary>
''' Eight values, each behind a property whose getter and setter only read and write its private
''' backing field, with no checks or conversions. The three String fields start as empty strings,
''' and the four Integer fields and the one Double start at 0, so a fresh instance never returns
''' Nothing from a String property. Because the setters do no checks, a String property set to
''' Nothing returns Nothing afterwards, and negative or out-of-range numbers are stored exactly as
''' given.
''' </summary>
Public Class TELVILIOPhanLoaiHocBong
    Private mID_he As Integer = 0
    Private mTen_he As String = ""
    Private mID_xep_loai_hb As Integer = 0
    Private mHoc_ky As Integer = 0
    Private mNam_hoc As String = ""
    Private mTen_xep_loai As String = ""
    Private mHB_HT As Integer = 0
    Private mPhan_tram_HB As Double = 0

    Public Property Hoc_ky() As Integer
        Get
            Return mHoc_ky
        End Get
        Set(ByVal value As Integer)
            mHoc_ky = value
        End Set
    End Property

    Public Property Nam_hoc() As String
        Get
            Return mNam_hoc
        End Get
        Set(ByVal value As String)
            mNam_hoc = value
        End Set
    End Property

    Public Property ID_he() As Integer
        Get
            Return mID_he
        End Get
        Set(ByVal value As Integer)
            mID_he = value
        End Set
    End Property

    Public Property Ten_he() As String
        Get
            Return mTen_he
        End Get
        Set(ByVal value As String)
            mTen_he = value
        End Set
    End Property

    Public Property ID_xep_loai_hb() As Integer
        Get
            Return mID_xep_loai_hb
        End Get
        Set(ByVal value As Integer)
            mID_xep_loai_hb = value
        End Set
    End Property

    Public Property Ten_xep_loai() As String
        Get
            Return mTen_xep_loai
        End Get
        Set(ByVal value As String)
            mTen_xep_loai = value
        End Set
    End Property

    Public Property HB_HT() As Integer
        Get
            Return mHB_HT
        End Get
        Set(ByVal value As Integer)
            mHB_HT = value
        End Set
    End Property

    Public Property Phan_tram_HB() As Double
        Get
            Return mPhan_tram_HB
        End Get
        Set(ByVal value As Double)
            mPhan_tram_HB = value
        End Set
    End Property
End Class
