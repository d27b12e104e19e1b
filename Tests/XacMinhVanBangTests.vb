Imports Xunit
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects

' Job: record diploma verifications.
Public Class XacMinhVanBangTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Verifications_are_recorded_changed_listed_and_deleted()
        ' X1, X2 and X3 are in classes 31, 32 and 33.
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, ID_lop) VALUES (N'X1', 31), (N'X2', 32), (N'X3', 33);")
        Dim sv As New XuLyViPham_DataAccess(), vb As New XacMinhVanBang_DataAccess()
        Dim a As New TELVILIOXacMinhVanBang With {.ID_sv = sv.getID_sv("X1"), .So_hieu = "S1", .He_dt_vb = "CQ"}
        ' Keeping the returned ID in a lets the update address that row.
        a.ID_van_bang = vb.XacMinhVanBang_Insert(a)
        Dim b = vb.XacMinhVanBang_Insert(New TELVILIOXacMinhVanBang With {.ID_sv = sv.getID_sv("X2"), .So_hieu = "S2"})
        ' X3's record has no number or programme, and it is still listed for class 33.
        vb.XacMinhVanBang_Insert(New TELVILIOXacMinhVanBang With {.ID_sv = sv.getID_sv("X3")})
        a.IsDa_xac_minh = True : a.Ghi_chu = "Da doi chieu"
        Assert.Equal(1, vb.XacMinhVanBang_Update(a))
        ' The class argument is a comma-separated list.
        Dim rows = vb.XacMinhVanBang_Load("31,32").Rows
        Assert.Equal(2, rows.Count)
        ' rows(0) is X1, now verified and still holding "CQ"; rows(1) is X2 with S2.
        Assert.Equal("True CQ S2", rows(0)("isDa_xac_minh") & " " & rows(0)("He_dt_vb") & " " & rows(1)("So_hieu"))
        Assert.Equal(1, vb.XacMinhVanBang_Delete(b))
        ' Deleting b again gives 0, and the list for classes 31 and 32 drops to one row.
        Assert.Equal(0, vb.XacMinhVanBang_Delete(b))
        Assert.Equal(1, vb.XacMinhVanBang_Load("31,32").Rows.Count)
        Assert.Equal(1, vb.XacMinhVanBang_Load("33").Rows.Count)
    End Sub
End Class
