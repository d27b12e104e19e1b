''' <summary>
''' Holds one record in private fields behind read/write properties that store and return values
''' unchanged. No field has an initializer, so ID_van_bang reads 0, IsDa_xac_minh reads False and
''' every String reads Nothing until assigned. String methods called on an unset String throw
''' NullReferenceException.
''' </summary>
Public Class TELVILIOXacMinhVanBang

#Region " Public Properties "
    Private _ID_van_bang As Integer
    Public Property ID_van_bang() As Integer
        Get
            Return Me._ID_van_bang
        End Get
        Set(ByVal value As Integer)
            Me._ID_van_bang = value
        End Set
    End Property

    Private _ID_sv As String
    Public Property ID_sv() As String
        Get
            Return Me._ID_sv
        End Get
        Set(ByVal value As String)
            Me._ID_sv = value
        End Set
    End Property

    Private _Noi_cap As String
    Public Property Noi_cap() As String
        Get
            Return Me._Noi_cap
        End Get
        Set(ByVal value As String)
            Me._Noi_cap = value
        End Set
    End Property

    ''' <summary>
    ''' So_hieu and So_vao_so are strings, so leading zeros and non-digit characters are kept as
    ''' given.
    ''' </summary>
    Private _So_hieu As String
    Public Property So_hieu() As String
        Get
            Return Me._So_hieu
        End Get
        Set(ByVal value As String)
            Me._So_hieu = value
        End Set
    End Property

    Private _So_vao_so As String
    Public Property So_vao_so() As String
        Get
            Return Me._So_vao_so
        End Get
        Set(ByVal value As String)
            Me._So_vao_so = value
        End Set
    End Property

    ''' <summary>
    ''' IsDa_xac_minh is a plain Boolean, so False cannot be told apart from never assigned, and
    ''' setting it does not touch any other field.
    ''' </summary>
    Private _isDa_xac_minh As Boolean
    Public Property IsDa_xac_minh() As Boolean
        Get
            Return Me._isDa_xac_minh
        End Get
        Set(ByVal value As Boolean)
            Me._isDa_xac_minh = value
        End Set
    End Property

    ''' <summary>
    ''' Only a string is held here; no file is opened, read or checked for existence.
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

    Private _Ghi_chu As String
    Public Property Ghi_chu() As String
        Get
            Return Me._Ghi_chu
        End Get
        Set(ByVal value As String)
            Me._Ghi_chu = value
        End Set
    End Property

    Private _He_dt_vb As String
    Public Property He_dt_vb() As String
        Get
            Return Me._He_dt_vb
        End Get
        Set(ByVal value As String)
            Me._He_dt_vb = value
        End Set
    End Property

#End Region

End Class
