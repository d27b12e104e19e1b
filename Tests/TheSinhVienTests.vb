Imports Xunit
Imports TELVILIO.DataAccess

' Job: issue, delete and reissue student ID cards and list a class's cards.
Public Class TheSinhVienTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Cards_are_issued_reissued_listed_and_deleted()
        ' T1 and T2 are in class 11; T3 is in class 12.
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, ID_lop) VALUES (N'T1', 11), (N'T2', 11), (N'T3', 12);")
        Dim sv As New XuLyViPham_DataAccess(), the As New TheSinhVien_DataAccess()
        Dim c1 = the.TheSinhVien_ThemMoi(sv.getID_sv("T1"))
        Assert.True(c1 > 0)
        Assert.True(the.TheSinhVien_ThemMoi(sv.getID_sv("T2")) > c1)
        Assert.Equal(1, the.TheSinhVien_XinCapLai(sv.getID_sv("T2")))
        Dim rows = the.load_DanhSachThe("11").Rows
        Assert.Equal(c1, rows(0)("ID_the_sv"))
        ' Only T2 asked for a reissue; rows(0) is T1, whose card is c1.
        Assert.Equal("False True", rows(0)("Xin_cap_lai_the_sv") & " " & rows(1)("Xin_cap_lai_the_sv"))
        Assert.Equal(1, the.TheSinhVien_XoaThe(c1))
        rows = the.load_DanhSachThe("11").Rows
        ' After its card is deleted, T1 is still listed, with a null card ID.
        Assert.True(IsDBNull(rows(0)("ID_the_sv")))
        ' Each of these returns 0: a second card for T2, an unknown student "999", a reissue for
        ' T3, who has no card, and deleting c1 again.
        Assert.Equal(0, the.TheSinhVien_ThemMoi(sv.getID_sv("T2")))
        Assert.Equal(0, the.TheSinhVien_ThemMoi("999"))
        Assert.Equal(0, the.TheSinhVien_XinCapLai(sv.getID_sv("T3")))
        Assert.Equal(0, the.TheSinhVien_XoaThe(c1))
    End Sub
End Class
