''' <summary>
''' Keeps TELVILIODanhSachSinhVien entries in an untyped ArrayList. Add and the indexer accept Nothing and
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

    Default Public Property Item(idx As Integer) As TELVILIODanhSachSinhVien
        Get
            Return CType(Me.mChuongTrinhDaoTaoTheoSinhVien.Item(idx), TELVILIODanhSachSinhVien)
        End Get
        Set(value As TELVILIODanhSachSinhVien)
            Me.mChuongTrinhDaoTaoTheoSinhVien.Item(idx) = value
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
