Imports Xunit
Imports TELVILIO.Objects

' Job: keep students' health insurance.
Public Class BaoHiemTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly bh As New BaoHiem_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Builds a card for a student code: ID_sv comes from XuLyViPham_DataAccess.getID_sv, Ly_do is
    ''' always empty, and the year and card number come from the arguments.
    ''' </summary>
    Private Function Card(ma$, nam$, so$) As BaoHiem
        Return New BaoHiem With {.ID_sv = New DataAccess.XuLyViPham_DataAccess().getID_sv(ma), .Ma_sv = ma, .Nam_hoc = nam, .Ly_do = "", .Ma_so_bao_hiem = so}
    End Function

    Private Shared Function Codes(t As DataTable) As String
        ' Keeps only rows whose Ma_sv starts with B, the codes these tests seed, and joins each
        ' code to its card number in the table's row order, so "B1K,B2G" means B1 holds card K and
        ' B2 holds card G.
        Return String.Join(",", t.Select("Ma_sv LIKE 'B*'").Select(Function(r) r("Ma_sv") & r("Ma_so_bao_hiem")))
    End Function

    <Fact>
    Public Sub Insurance_is_updated_listed_and_deleted()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv) VALUES (N'B1'), (N'B2');")
        Dim id1 = bh.Cap_Nhat_BHYT(Card("B1", "30", "H"))
        Assert.True(id1 > 0)
        ' A student recorded as having no card through the school gets a newer id than B1, and is
        ' the only one on the list of cards not bought at the school.
        Assert.True(bh.Cap_Nhat_Chua_Co_BHYT(Card("B2", "30", "G")) > id1)
        ' A second update for B1 in year 30 returns id1 again, so the record is changed in place;
        ' the listing below shows its new number K.
        Assert.Equal(id1, bh.Cap_Nhat_BHYT(Card("B1", "30", "K")))
        ' a card with no school year is refused, not counted as updated
        Assert.Throws(Of NullReferenceException)(Function() bh.Cap_Nhat_BHYT(Card("B1", Nothing, "L")))
        Assert.Equal("B1K,B2G", Codes(bh.STU_HoSoSinhVien_DanhSachCoBaoHiem("30")))
        Assert.Equal("B2G", Codes(bh.STU_BaoHiem_DanhSachKhongMuaTaiTruong("30")))
        ' Before the delete, neither B1 nor B2 is listed as uninsured; after B1's year-30 record
        ' is deleted, exactly one of them is.
        Assert.Equal(0, bh.STU_HoSoSinhVien_DanhSachChuaCoBaoHiem("30").Select("Ma_sv < 'B3'").Length)
        Assert.Equal(1, bh.Xoa_BHYT(Card("B1", "", "").ID_sv, "30"))
        ' The second delete finds no record and returns 0, so the count shows whether anything was
        ' removed.
        Assert.Equal(0, bh.Xoa_BHYT(Card("B1", "", "").ID_sv, "30"))
        Assert.Equal(1, bh.STU_HoSoSinhVien_DanhSachChuaCoBaoHiem("30").Select("Ma_sv < 'B3'").Length)
    End Sub

    <Fact>
    Public Sub Imports_and_special_cards_key_by_student()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv) VALUES (N'B3'), (N'B4');")
        Assert.True(bh.Import_CoBaoHiem(Card("B3", "31", "I")) > 0)
        Dim dacBiet As New BaoHiemDacBiet With {.Nam_hoc = "31", .Ma_the_BH = "D"}
        Assert.True(bh.Import_BaoHiemDacBiet(dacBiet, "B4") > 0)
        ' The special-card import looks the student up by code, and an unknown code gives 0 rather
        ' than an exception.
        Assert.Equal(0, bh.Import_BaoHiemDacBiet(dacBiet, "NOBODY"))
        Assert.Equal("B3I,B4D", Codes(bh.STU_HoSoSinhVien_DanhSachCoBaoHiem("31")))
        Assert.Equal("B4D", Codes(bh.STU_BaoHiem_DanhSachKhongMuaTaiTruong("31")))
        ' a special card with no year is a record of its own
        Dim id = bh.Cap_Nhat_BHYT_DacBiet(Card("B3", Nothing, "X"))
        Assert.True(id > 0)
        ' The second yearless special card for B3 gets the same id as the first, so it replaces
        ' that record and does not add a new one.
        Assert.Equal(id, bh.Cap_Nhat_BHYT_DacBiet(Card("B3", Nothing, "Y")))
    End Sub
End Class
