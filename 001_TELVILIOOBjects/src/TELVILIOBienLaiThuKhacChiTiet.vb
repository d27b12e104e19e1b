''' <summary>
''' Line item of a receipt. It carries ID_bien_lai just as TELVILIOBienLaiThuKhac does, but nothing
''' here checks that the receipt exists.
''' </summary>
Public Class TELVILIOBienLaiThuKhacChiTiet
#Region " Public Properties "
    ''' <summary>
    ''' ID_bien_lai_sub is independent of ID_bien_lai; both read 0 until set, and neither is
    ''' generated here.
    ''' </summary>
    Private _ID_bien_lai_sub As Integer
    Public Property ID_bien_lai_sub() As Integer
        Get
            Return Me._ID_bien_lai_sub
        End Get
        Set(ByVal value As Integer)
            Me._ID_bien_lai_sub = value
        End Set
    End Property

    Private _ID_bien_lai As Integer
    Public Property ID_bien_lai() As Integer
        Get
            Return Me._ID_bien_lai
        End Get
        Set(ByVal value As Integer)
            Me._ID_bien_lai = value
        End Set
    End Property

    ''' <summary>
    ''' ID_thu_chi and ID_mon_tc are plain Integers with 0 as their unset value, and no lookup or
    ''' check is done on them.
    ''' </summary>
    Private _ID_thu_chi As Integer
    Public Property ID_thu_chi() As Integer
        Get
            Return Me._ID_thu_chi
        End Get
        Set(ByVal value As Integer)
            Me._ID_thu_chi = value
        End Set
    End Property

    Private _ID_mon_tc As Integer
    Public Property ID_mon_tc() As Integer
        Get
            Return Me._ID_mon_tc
        End Get
        Set(ByVal value As Integer)
            Me._ID_mon_tc = value
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer, so amounts are whole numbers up to 2,147,483,647. Nothing sums these
    ''' lines or compares them with the So_tien of TELVILIOBienLaiThuKhac.
    ''' </summary>
    Private _So_tien As Integer
    Public Property So_tien() As Integer
        Get
            Return Me._So_tien
        End Get
        Set(ByVal value As Integer)
            Me._So_tien = value
        End Set
    End Property

    Private _ID_bank As Integer
    Public Property ID_bank() As Integer
        Get
            Return Me._ID_bank
        End Get
        Set(ByVal value As Integer)
            Me._ID_bank = value
        End Set
    End Property

    ''' <summary>
    ''' ID_bank and ID_vietin_bank are non-nullable and read 0 when unset, whereas the two _dinhdanh
    ''' properties below are Nullable and read Nothing.
    ''' </summary>
    Private _ID_vietin_bank As Integer
    Public Property ID_vietin_bank() As Integer
        Get
            Return Me._ID_vietin_bank
        End Get
        Set(ByVal value As Integer)
            Me._ID_vietin_bank = value
        End Set
    End Property

    ''' <summary>
    ''' This is Nothing when unassigned. Check HasValue before reading .Value, which throws
    ''' InvalidOperationException on Nothing.
    ''' </summary>
    Private _ID_bidv_dinhdanh As Nullable(Of Integer)
    Public Property ID_bidv_dinhdanh() As Nullable(Of Integer)
        Get
            Return Me._ID_bidv_dinhdanh
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me._ID_bidv_dinhdanh = value
        End Set
    End Property

    ''' <summary>
    ''' This follows the same Nullable pattern as ID_bidv_dinhdanh. The two are stored
    ''' independently, and both may hold values at once.
    ''' </summary>
    Private _ID_Agribank_dinhdanh As Nullable(Of Integer)
    Public Property ID_Agribank_dinhdanh() As Nullable(Of Integer)
        Get
            Return Me._ID_Agribank_dinhdanh
        End Get
        Set(ByVal value As Nullable(Of Integer))
            Me._ID_Agribank_dinhdanh = value
        End Set
    End Property

#End Region


End Class
