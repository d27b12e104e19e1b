''' <summary>
''' Holds one record as private fields behind plain read/write properties, with no checks or logic
''' between members. Three pairs of string fields, each pair told apart by the suffixes cu and moi,
''' sit side by side in the same object.
''' </summary>
Public Class TELVILIODanhSachDeTaiThayDoi
    Private _ID_thay_doi As Integer
    Private _ID_de_tai As Integer
    ''' <summary>
    ''' A bare Integer with no range check, so any value set is kept as is, and it reads 0 until
    ''' assigned.
    ''' </summary>
    Private _Loai_thay_doi As Integer
    Private _So_qd As String
    ''' <summary>
    ''' Date is a value type, so an unset object reports the default Date value rather than Nothing.
    ''' </summary>
    Private _Ngay_qd As Date
    ''' <summary>
    ''' String fields start as Nothing, not an empty string, so callers reading an unset pair should
    ''' test for Nothing.
    ''' </summary>
    Private _Ten_de_tai_cu As String
    Private _Ten_de_tai_moi As String
    Private _Don_vi_sinh_hoat_cu As String
    Private _Don_vi_sinh_hoat_moi As String
    Private _Ma_cb_cu As String
    Private _Ma_cb_moi As String
    Public Property ID_thay_doi() As Integer
        Get
            Return _ID_thay_doi
        End Get
        Set(ByVal Value As Integer)
            _ID_thay_doi = Value
        End Set
    End Property
    Public Property ID_de_tai() As Integer
        Get
            Return _ID_de_tai
        End Get
        Set(ByVal Value As Integer)
            _ID_de_tai = Value
        End Set
    End Property
    Public Property Loai_thay_doi() As Integer
        Get
            Return _Loai_thay_doi
        End Get
        Set(ByVal Value As Integer)
            _Loai_thay_doi = Value
        End Set
    End Property
    Public Property So_qd() As String
        Get
            Return _So_qd
        End Get
        Set(ByVal Value As String)
            ' Stored unchanged, so Nothing or untrimmed text is kept exactly as given.
            _So_qd = Value
        End Set
    End Property
    Public Property Ngay_qd() As Date
        Get
            Return _Ngay_qd
        End Get
        Set(ByVal Value As Date)
            _Ngay_qd = Value
        End Set
    End Property
    Public Property Ten_de_tai_cu() As String
        Get
            Return _Ten_de_tai_cu
        End Get
        Set(ByVal Value As String)
            _Ten_de_tai_cu = Value
        End Set
    End Property
    Public Property Ten_de_tai_moi() As String
        Get
            Return _Ten_de_tai_moi
        End Get
        Set(ByVal Value As String)
            _Ten_de_tai_moi = Value
        End Set
    End Property
    Public Property Don_vi_sinh_hoat_cu() As String
        Get
            Return _Don_vi_sinh_hoat_cu
        End Get
        Set(ByVal Value As String)
            _Don_vi_sinh_hoat_cu = Value
        End Set
    End Property
    Public Property Don_vi_sinh_hoat_moi() As String
        Get
            Return _Don_vi_sinh_hoat_moi
        End Get
        Set(ByVal Value As String)
            _Don_vi_sinh_hoat_moi = Value
        End Set
    End Property
    Public Property Ma_cb_cu() As String
        Get
            Return _Ma_cb_cu
        End Get
        Set(ByVal Value As String)
            _Ma_cb_cu = Value
        End Set
    End Property
    Public Property Ma_cb_moi() As String
        Get
            Return _Ma_cb_moi
        End Get
        Set(ByVal Value As String)
            ' As in every setter here, the new value replaces the old without comparing it to its
            ' cu counterpart.
            _Ma_cb_moi = Value
        End Set
    End Property
End Class
