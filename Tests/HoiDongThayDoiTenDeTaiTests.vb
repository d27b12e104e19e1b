Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Tests for HoiDongThayDoiTenDeTai_DataAccess, covering title-change councils and their members,
''' on the fixture's shared database.
''' </summary>
Public Class HoiDongThayDoiTenDeTaiTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New HoiDongThayDoiTenDeTai_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Keeps_title_change_councils_and_their_members()
        fx.Seed("INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('CB601', 'Oanh'), ('CB602', 'Phuc');")
        ' One council object is reused. The second council differs only in So_qd and keeps the
        ' title "Moi 1".
        Dim hd = New TELVILIOHoiDongThayDoiTenDeTai With {.So_qd = "TD1", .Ngay_qd = #2034-01-15#, .Ten_de_tai = "Moi 1", .Noi_dung = "ND", .ID_de_tai = 7}
        Dim h1 = da.HoiDongThayDoiTenDeTai_Insert(hd)
        hd.So_qd = "TD2" : Dim h2 = da.HoiDongThayDoiTenDeTai_Insert(hd)
        For Each h In {h1, h2}
            For Each cb In {"CB601", "CB602"}
                ' Both councils get both staff, with roles 1 and 2 taken from the code's last two
                ' digits.
                da.HoiDongThayDoiTenDeTaiChiTiet_Insert(New TELVILIOHoiDongThayDoiTenDeTai With {.ID_hoi_dong = h, .Ma_cb = cb, .ID_chuc_danh = CInt(cb.Substring(4))})
            Next
        Next
        hd.ID_hoi_dong = h1 : hd.Ten_de_tai = "Moi 1b"
        Assert.Equal(1, da.HoiDongThayDoiTenDeTai_Update(hd))
        ' The load returns one row per member, carrying the council's fields. Phuc, with role 2,
        ' is expected second.
        Dim dt = da.HoiDongThayDoiTenDeTai_Load(h1)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Moi 1b", dt.Rows(0)("Ten_de_tai"))
        Assert.Equal("Phuc", dt.Rows(1)("Ho_ten"))
        ' Deleting the members of h1 returns the 2 rows removed.
        Assert.Equal(2, da.HoiDongThayDoiTenDeTaiChiTiet_Delete_ByHoiDong(h1))
        dt = da.HoiDongThayDoiTenDeTai_Load(h1)
        Assert.Equal(1, dt.Rows.Count)
        ' With no members left, the council still loads as one row with a null Ma_cb.
        Assert.True(IsDBNull(dt.Rows(0)("Ma_cb")))
        Assert.Equal(1, da.HoiDongThayDoiTenDeTai_Delete(h1))
        Assert.Equal(0, da.HoiDongThayDoiTenDeTai_Load(h1).Rows.Count)
        ' Changes to h1 left h2, its two members and its original title untouched.
        dt = da.HoiDongThayDoiTenDeTai_Load(h2)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Moi 1", dt.Rows(0)("Ten_de_tai"))
    End Sub
End Class
