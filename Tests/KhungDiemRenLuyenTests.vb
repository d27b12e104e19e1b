Imports Xunit
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects

' Job: keep the conduct-score framework.
Public Class KhungDiemRenLuyenTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Items_are_added_changed_listed_and_deleted()
        Dim k As New KhungDiemRenLuyen_DataAccess()
        Dim a As New KhungDiemRenLuyen With {.Noi_dung_rl = "Muon", .ID_loai_rl = 1, .Muc_diem1 = 2, .Giam_diem = True}
        ' The new ID is written back into a, so CapNhat can address the same row.
        a.ID_khung_rl = k.ThemMoi_KhungDiemRenLuyen(a)
        Dim b = k.ThemMoi_KhungDiemRenLuyen(New KhungDiemRenLuyen With {.Noi_dung_rl = "Hien mau", .ID_loai_rl = 2})
        a.Muc_diem2 = 8 : a.Ghi_chu = "Sua"
        Assert.Equal(1, k.CapNhat_KhungDiemRenLuyen(a))
        Dim rows = k.HienThi_KhungDiemRenLuyen_DanhSach().Rows
        Assert.Equal(2, rows.Count)
        ' rows(0) is a, updated to 8 and "Sua" with Giam_diem True; b never set Giam_diem and
        ' reads back False.
        Assert.Equal("8 Sua True False", rows(0)("Muc_diem2") & " " & rows(0)("Ghi_chu") & " " & rows(0)("Giam_diem") & " " & rows(1)("Giam_diem"))
        Assert.Equal(1, k.Xoa_KhungDiemRenLuyen(b))
        ' A second delete and an update of the deleted ID both report 0 rows.
        Assert.Equal(0, k.Xoa_KhungDiemRenLuyen(b))
        Assert.Equal(0, k.CapNhat_KhungDiemRenLuyen(New KhungDiemRenLuyen With {.ID_khung_rl = b}))
        Assert.Equal("Muon", k.HienThi_KhungDiemRenLuyen_DanhSach().Rows.Cast(Of DataRow).Single()("Noi_dung_rl"))
    End Sub
End Class
