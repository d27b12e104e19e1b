Imports Xunit
Imports TELVILIO.Objects

''' <summary>
''' Job: keep lists of a user's classes and of a programme's students.
''' </summary>
Public Class ListsTests
    <Fact>
    Public Sub UsersLopAcess_adds_indexes_removes_and_counts()
        Dim lops As New TELVILIO.UsersLopAcess()
        lops.Add(7) : lops.Add(9) : lops.Add(11)
        lops(1) = 10
        ' Remove takes a position: from 7, 10, 11 it drops 7, leaving 10 and 11.
        lops.Remove(0)
        Assert.Equal(2, lops.Count)
        Assert.Equal(10, lops(0))
        Assert.Equal(11, lops(1))
    End Sub

    <Fact>
    Public Sub ChuongTrinhDaoTao_adds_indexes_removes_and_finds_students()
        Dim ds As New TELVILIOChuongTrinhDaoTaoTheoSinhVien()
        For Each id In {"SV1", "SV2", "SV3"}
            ds.Add(New TELVILIODanhSachSinhVien With {.ID_sv = id})
        Next
        ds.Remove(0)
        Assert.Equal(2, ds.Count)
        Assert.Equal("SV3", ds(1).ID_sv)
        ' Tim_idx gives the position of the matching ID_sv, or -1 once that student has been
        ' removed.
        Assert.Equal(1, ds.Tim_idx("SV3"))
        Assert.Equal(-1, ds.Tim_idx("SV1"))
    End Sub
End Class
