''' <summary>
''' Holds one person record as independent get/set properties over private fields, each returning
''' exactly what was last assigned, with no validation or derived values. Strings start as Nothing,
''' the ID_ integers as 0 and Ngay_sinh as Date.MinValue, and no call order is required.
''' </summary>
Public Class TELVILIOCanBoNgoaiTruong

    Private _Ma_cb As String
    Public Property Ma_cb() As String
        Get
            Return Me._Ma_cb
        End Get
        Set(ByVal value As String)
            Me._Ma_cb = value
        End Set
    End Property
    Private _Ho_ten As String
    Public Property Ho_ten() As String
        Get
            Return Me._Ho_ten
        End Get
        Set(ByVal value As String)
            Me._Ho_ten = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nothing to a Date gives Date.MinValue, the value an uninitialised Date field
    ''' already has, so this initialiser changes nothing at run time.
    ''' </summary>
    Private _Ngay_sinh As Date = Nothing
    Public Property Ngay_sinh() As Date
        Get
            Return Me._Ngay_sinh
        End Get
        Set(ByVal value As Date)
            Me._Ngay_sinh = value
        End Set
    End Property
    ''' <summary>
    ''' ID_gioi_tinh, ID_hoc_ham and ID_hoc_vi are bare Integers with no enum or range check. Any
    ''' value, including 0 for unset, is stored as given.
    ''' </summary>
    Private _ID_gioi_tinh As Integer
    Public Property ID_gioi_tinh() As Integer
        Get
            Return Me._ID_gioi_tinh
        End Get
        Set(ByVal value As Integer)
            Me._ID_gioi_tinh = value
        End Set
    End Property
    Private _CQ_CongTac As String
    Public Property CQ_CongTac() As String
        Get
            Return Me._CQ_CongTac
        End Get
        Set(ByVal value As String)
            Me._CQ_CongTac = value
        End Set
    End Property
    Private _ID_hoc_ham As Integer
    Public Property ID_hoc_ham() As Integer
        Get
            Return Me._ID_hoc_ham
        End Get
        Set(ByVal value As Integer)
            Me._ID_hoc_ham = value
        End Set
    End Property
    Private _ID_hoc_vi As Integer
    Public Property ID_hoc_vi() As Integer
        Get
            Return Me._ID_hoc_vi
        End Get
        Set(ByVal value As Integer)
            Me._ID_hoc_vi = value
        End Set
    End Property


    ''' <summary>
    ''' Account, bank and tax fields are Strings, so leading zeros are kept as typed. The same kinds
    ''' of fields appear per slot in the ChuyenDe council classes.
    ''' </summary>
    Private _So_tai_khoan As String
    Public Property So_tai_khoan() As String
        Get
            Return Me._So_tai_khoan
        End Get
        Set(ByVal value As String)
            Me._So_tai_khoan = value
        End Set
    End Property
    Private _Ngan_hang As String
    Public Property Ngan_hang() As String
        Get
            Return Me._Ngan_hang
        End Get
        Set(ByVal value As String)
            Me._Ngan_hang = value
        End Set
    End Property
    Private _Ma_so_thue As String
    Public Property Ma_so_thue() As String
        Get
            Return Me._Ma_so_thue
        End Get
        Set(ByVal value As String)
            Me._Ma_so_thue = value
        End Set
    End Property
    ''' <summary>
    ''' SDT and Email take any text, including Nothing; no format is checked.
    ''' </summary>
    Private _SDT As String
    Public Property SDT() As String
        Get
            Return Me._SDT
        End Get
        Set(ByVal value As String)
            Me._SDT = value
        End Set
    End Property
    Private _Email As String
    Public Property Email() As String
        Get
            Return Me._Email
        End Get
        Set(ByVal value As String)
            Me._Email = value
        End Set
    End Property


End Class
