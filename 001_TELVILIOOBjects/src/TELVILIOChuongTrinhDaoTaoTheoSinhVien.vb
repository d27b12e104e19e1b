''' <summary>
''' Keeps TELVILIODanhSachSinhVien entries in an untyped ArrayList. Add and the indexers accept Nothing and
''' duplicates without checking.
''' </summary>
Public Class TELVILIOChuongTrinhDaoTaoTheoSinhVien
    Inherits TELVILIODanhSachSinhVien

    ''' <summary>
    ''' An untyped ArrayList, but Add and the indexer setter take only TELVILIODanhSachSinhVien, so
    ''' the getter's cast holds.
    ''' </summary>
    Private mChuongTrinhDaoTaoTheoSinhVien As ArrayList
    Public Sub New()
        mChuongTrinhDaoTaoTheoSinhVien = New ArrayList
    End Sub

    Public Sub Add(l As TELVILIODanhSachSinhVien)
        Me.mChuongTrinhDaoTaoTheoSinhVien.Add(l)
    End Sub

    ''' <summary>
    ''' Later items shift down, so indices taken from Tim_idx go stale.
    ''' </summary>
    Public Sub Remove(idx As Integer)
        Me.mChuongTrinhDaoTaoTheoSinhVien.RemoveAt(idx)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return Me.mChuongTrinhDaoTaoTheoSinhVien.Count
        End Get
    End Property

    Default Public Property r(idx As Integer) As TELVILIODanhSachSinhVien
        Get
            Return CType(Me.mChuongTrinhDaoTaoTheoSinhVien.Item(idx), TELVILIODanhSachSinhVien)
        End Get
        Set(value As TELVILIODanhSachSinhVien)
            Me.mChuongTrinhDaoTaoTheoSinhVien.Item(idx) = value
        End Set
    End Property

    ''' <summary>
    ''' The same entries as r, under the name that the other version of this class gave its indexer.
    ''' </summary>
    Public Property Item(ByVal idx As Integer) As TELVILIODanhSachSinhVien
        Get
            Return r(idx)
        End Get
        Set(ByVal Value As TELVILIODanhSachSinhVien)
            r(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Linear scan that returns the first match, or -1 when there is none.
    ''' </summary>
    Public Function Tim_idx(ID_sv As String) As Integer
        Dim i As Integer
        For i = 0 To Me.mChuongTrinhDaoTaoTheoSinhVien.Count - 1
            If (CType(mChuongTrinhDaoTaoTheoSinhVien(i), TELVILIODanhSachSinhVien).ID_sv = ID_sv) Then
                Return i
            End If
        Next
        Return -1
    End Function
End Class
