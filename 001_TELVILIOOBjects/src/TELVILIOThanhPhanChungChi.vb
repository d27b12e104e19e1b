''' <summary>
''' Holds one record in private fields behind read/write properties that store and return values
''' unchanged, with no validation. Integers start at 0, strings as empty strings, and Su_dung at
''' True.
''' </summary>
Public Class TELVILIOThanhPhanChungChi

#Region " Public Properties "
    Private _ID_thanh_phan_chung_chi As Integer = 0
    Public Property ID_thanh_phan_chung_chi() As Integer
        Get
            Return Me._ID_thanh_phan_chung_chi
        End Get
        Set(ByVal value As Integer)
            Me._ID_thanh_phan_chung_chi = value
        End Set
    End Property

    Private _Ky_hieu As String = ""
    Public Property Ky_hieu() As String
        Get
            Return Me._Ky_hieu
        End Get
        Set(ByVal value As String)
            Me._Ky_hieu = value
        End Set
    End Property

    Private _Ten_thanh_phan As String = ""
    Public Property Ten_thanh_phan() As String
        Get
            Return Me._Ten_thanh_phan
        End Get
        Set(ByVal value As String)
            Me._Ten_thanh_phan = value
        End Set
    End Property

    ''' <summary>
    ''' STT is only a stored Integer; nothing here assigns it, renumbers it or keeps it unique
    ''' across objects that share an ID_chung_chi.
    ''' </summary>
    Private _STT As Integer = 0
    Public Property STT() As Integer
        Get
            Return Me._STT
        End Get
        Set(ByVal value As Integer)
            Me._STT = value
        End Set
    End Property

    Private _ID_chung_chi As Integer = 0
    Public Property ID_chung_chi() As Integer
        Get
            Return Me._ID_chung_chi
        End Get
        Set(ByVal value As Integer)
            Me._ID_chung_chi = value
        End Set
    End Property

    ''' <summary>
    ''' This starts as True, so a newly built object reports True until a caller sets it to False.
    ''' </summary>
    Private _Su_dung As Boolean = True
    Public Property Su_dung() As Boolean
        Get
            Return Me._Su_dung
        End Get
        Set(ByVal value As Boolean)
            Me._Su_dung = value
        End Set
    End Property

#End Region

End Class
