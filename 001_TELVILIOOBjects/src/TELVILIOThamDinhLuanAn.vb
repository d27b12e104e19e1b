''' <summary>
''' Stores one record that links an ID_luan_an_y_tuong to a Link_bai_bao, a File_dinh_kem and an
''' IsTham_dinh flag, with every field given an explicit start value.
''' </summary>
Public Class TELVILIOThamDinhLuanAn
    Dim _ID_tham_dinh As Integer = 0
    Dim _ID_luan_an_y_tuong As Integer = 0
    ''' <summary>
    ''' Both Strings start as "", not Nothing, so string methods can be called on them until a
    ''' caller sets Nothing. Neither is checked to be a valid link or file.
    ''' </summary>
    Dim _Link_bai_bao As String = ""
    Dim _File_dinh_kem As String = ""
    Dim _isTham_dinh As Boolean = False

    Public Property ID_tham_dinh() As Integer
        Get
            Return Me._ID_tham_dinh
        End Get
        Set(ByVal Value As Integer)
            Me._ID_tham_dinh = Value
        End Set
    End Property

    Public Property ID_luan_an_y_tuong() As Integer
        Get
            Return Me._ID_luan_an_y_tuong
        End Get
        Set(ByVal Value As Integer)
            Me._ID_luan_an_y_tuong = Value
        End Set
    End Property

    Public Property Link_bai_bao() As String
        Get
            Return Me._Link_bai_bao
        End Get
        Set(ByVal Value As String)
            Me._Link_bai_bao = Value
        End Set
    End Property

    Public Property File_dinh_kem() As String
        Get
            Return Me._File_dinh_kem
        End Get
        Set(ByVal Value As String)
            Me._File_dinh_kem = Value
        End Set
    End Property

    Public Property IsTham_dinh() As Boolean
        Get
            Return Me._isTham_dinh
        End Get
        Set(ByVal Value As Boolean)
            Me._isTham_dinh = Value
        End Set
    End Property
End Class
