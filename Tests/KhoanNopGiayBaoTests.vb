Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: keep the fee items printed on admission notices (KhoanNopGiayBao_DataAccess).
''' </summary>
Public Class KhoanNopGiayBaoTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New KhoanNopGiayBao_DataAccess()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Filters the full list to one intake year and orders it by ID_khoan_nop, so index 0 is the
    ''' earlier insert.
    ''' </summary>
    Private Function Rows(nam As Integer) As DataRow()
        Return da.KhoanNopGiayBao_Load_List().Select("Nam_nhap_hoc = " & nam, "ID_khoan_nop")
    End Function

    <Fact>
    Public Sub Fee_items_are_inserted_listed_updated_and_deleted()
        Dim hocPhi = New KhoanNopGiayBao With {.Ten_khoan_nop = "Hoc phi", .Noi_dung = "5.000.000", .Nam_nhap_hoc = 2081, .Id_he = 1, .Nganh_tuyen_sinh = "7480201"}
        Dim id1 = da.Insert_KhoanNopGiayBao(hocPhi)
        Dim id2 = da.Insert_KhoanNopGiayBao(New KhoanNopGiayBao With {.Ten_khoan_nop = "Bao hiem", .Nam_nhap_hoc = 2081, .Id_he = 2})
        Assert.True(id1 > 0 AndAlso id2 > id1)

        Dim r = Rows(2081)
        Assert.Equal(2, r.Length)
        Assert.Equal("5.000.000", r(0)("Noi_dung"))
        Assert.Equal("7480201", r(0)("Nganh_tuyen_sinh"))
        Assert.Equal(2, CInt(r(1)("ID_he")))
        ' The item inserted without Nganh_tuyen_sinh reads back as an empty string, not DBNull.
        Assert.Equal("", r(1)("Nganh_tuyen_sinh"))

        hocPhi.Noi_dung = "6.000.000"
        ' The second argument picks the row to change, not Id_khoan_nop: id2 is set here, yet only
        ' id1's content changes and "Bao hiem" stays as it was.
        hocPhi.Id_khoan_nop = id2
        Assert.Equal(1, da.Update_KhoanNopGiayBao(hocPhi, id1))
        r = Rows(2081)
        Assert.Equal("6.000.000", r(0)("Noi_dung"))
        Assert.Equal("Bao hiem", r(1)("Ten_khoan_nop"))
        ' An ID with no row gives 0.
        Assert.Equal(0, da.Update_KhoanNopGiayBao(hocPhi, id2 + 1000))

        ' KhoanNopGiayBao_DEL returns a table whose first cell is the number of rows removed: 1
        ' the first time, then 0 on repeat.
        Assert.Equal(1, CInt(da.KhoanNopGiayBao_DEL(id1).Rows(0)(0)))
        Assert.Equal(0, CInt(da.KhoanNopGiayBao_DEL(id1).Rows(0)(0)))
        r = Rows(2081)
        Assert.Equal(id2, CInt(r.Single()("ID_khoan_nop")))
    End Sub
End Class
