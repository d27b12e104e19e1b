Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

Public Class DanhSachChuyenDeThayDoiTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New DanhSachChuyenDeThayDoi_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Adds_removes_and_lists_the_topics_of_a_change_list()
        Dim ids As New List(Of Integer)
        ' Two rows go into change list 5 and one into list 6, and lists 5 and 6 share topic 51.
        ' Loading list 5 must then return only its own two rows.
        For Each t In {(5, 51), (5, 52), (6, 51)}
            ids.Add(da.DanhSachChuyenDeThayDoi_Insert(New TELVILIODanhSachDeTaiThayDoi With {.ID_thay_doi = t.Item1, .ID_de_tai = t.Item2,
                .Loai_thay_doi = 1, .So_qd = "QD" & t.Item2, .Ngay_qd = #2035-02-03#, .Ten_de_tai_cu = "Cu", .Ten_de_tai_moi = "Moi " & t.Item2, .Ma_cb_moi = "CB7"}))
        Next
        ' Each insert returns a new id, higher than the one before it.
        Assert.True(ids(0) > 0 AndAlso ids(1) > ids(0))
        Dim dt = da.DanhSachChuyenDeThayDoi_Load(5)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Moi 52", dt.Rows(1)("Ten_de_tai_moi"))
        Assert.Equal("CB7", dt.Rows(1)("Ma_cb_moi"))
        ' A field the object leaves unset comes back as NULL.
        Assert.True(IsDBNull(dt.Rows(1)("Don_vi_sinh_hoat_moi")))
        ' Delete is keyed by change list and topic. A second call finds nothing and returns 0.
        Assert.Equal(1, da.DanhSachChuyenDeThayDoi_Delete(5, 51))
        Assert.Equal(0, da.DanhSachChuyenDeThayDoi_Delete(5, 51))
        dt = da.DanhSachChuyenDeThayDoi_Load(5)
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(52, CInt(dt.Rows(0)("ID_de_tai")))
        ' List 6's row for the same topic 51 is untouched by the delete on list 5.
        Assert.Equal(1, da.DanhSachChuyenDeThayDoi_Load(6).Rows.Count)
    End Sub
End Class
