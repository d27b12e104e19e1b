''' <summary>
''' Keeps TELVILIODanhSachSinhVien entries in an untyped ArrayList. Add and Item accept Nothing and
''' duplicates without checking.
''' </summary>
Public Class TELVILIOChuongTrinhDaoTaoTheoSinhVien
    Inherits TELVILIODanhSachSinhVien
    Private mChuongTrinhDaoTaoTheoSinhVien As ArrayList
    Public Sub New()
        mChuongTrinhDaoTaoTheoSinhVien = New ArrayList
    End Sub
    Public Sub Add(ByVal l As TELVILIODanhSachSinhVien)
        mChuongTrinhDaoTaoTheoSinhVien.Add(l)
    End Sub
    Public Sub Remove(ByVal idx As Integer)
        mChuongTrinhDaoTaoTheoSinhVien.RemoveAt(idx)
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return mChuongTrinhDaoTaoTheoSinhVien.Count
        End Get
    End Property
    Default Public Property Item(ByVal idx As Integer) As TELVILIODanhSachSinhVien
        Get
            Return CType(mChuongTrinhDaoTaoTheoSinhVien(idx), TELVILIODanhSachSinhVien)
        End Get
        Set(ByVal Value As TELVILIODanhSachSinhVien)
            mChuongTrinhDaoTaoTheoSinhVien(idx) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the index of the first match, or -1 if there is none. A non-numeric ID_sv makes CDbl
    ''' throw instead of returning -1.
    ''' </summary>
    Public Function Tim_idx(ByVal ID_sv As String) As Integer
        For i As Integer = 0 To mChuongTrinhDaoTaoTheoSinhVien.Count - 1
            If CType(mChuongTrinhDaoTaoTheoSinhVien.Item(i), TELVILIODanhSachSinhVien).ID_sv = CDbl(ID_sv) Then
                Return i
            End If
        Next
        Return -1
    End Function
End Class
