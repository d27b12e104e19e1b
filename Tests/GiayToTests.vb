Imports System.Data.SqlClient
Imports Xunit
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects

''' <summary>
''' Jobs: keep the entry-paper types; keep the admission document catalogue and what each intake requires.
''' </summary>
Public Class GiayToTests
    Implements IClassFixture(Of StandInFixture)

    Public Sub New(fx As StandInFixture)
    End Sub

    <Fact>
    Public Sub Entry_paper_types_are_inserted_listed_updated_and_deleted()
        Dim dal As New GiayToNhapHoc_DataAccess()
        Dim id1 As Integer = dal.Insert_GiayToNhapHoc(New GiayToNhapHoc With {.Ma_giay_to = "GKS", .Ten_giay_to = "Giấy khai sinh", .Nam_nhap_hoc = 2026, .ID_he = 1})
        Dim id2 As Integer = dal.Insert_GiayToNhapHoc(New GiayToNhapHoc With {.Ma_giay_to = "HB", .Ten_giay_to = "Học bạ", .Nam_nhap_hoc = 2026, .ID_he = 1})
        Assert.NotEqual(id1, id2)
        ' Exactly the two papers just inserted are listed.
        Assert.Equal(2, dal.GiayToNhapHoc_Load_List().Rows.Count)

        ' Update_GiayToNhapHoc takes the new values and the target id separately. Here id2 gets a
        ' new code, name and ID_he of 2.
        Assert.Equal(1, dal.Update_GiayToNhapHoc(New GiayToNhapHoc With {.Ma_giay_to = "BTN", .Ten_giay_to = "Bằng tốt nghiệp", .Nam_nhap_hoc = 2026, .ID_he = 2}, id2))
        dal.GiayToNhapHoc_DEL(id1)

        Dim rows As DataTable = dal.GiayToNhapHoc_Load_List()
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal("BTN", rows.Rows(0)("Ma_giay_to"))
        Assert.Equal("Bằng tốt nghiệp", rows.Rows(0)("Ten_giay_to"))
        Assert.Equal(2, CInt(rows.Rows(0)("ID_he")))
    End Sub

    <Fact>
    Public Sub Catalogue_and_intake_requirements_are_kept()
        Dim dal As New GiayTo_DataAccess()
        Dim cmnd As Integer = dal.GiayTo_Insert("CMND", "Chứng minh nhân dân", True)
        Dim anh As Integer = dal.GiayTo_Insert("ANH", "Ảnh 3x4", False)
        Dim bang As Integer = dal.GiayTo_Insert("BANG", "Bằng", True)
        ' GiayTo_Update takes id, code, name and flag, in that order.
        Assert.Equal(1, dal.GiayTo_Update(anh, "ANH46", "Ảnh 4x6", True))

        ' Requirements are keyed by paper, year, ID_he and a fourth number. BANG is registered
        ' under ID_he 2, so it stays out of the (2026, 1, 3) list.
        dal.GiayToNamHe_Insert(cmnd, 2026, 1, 3)
        dal.GiayToNamHe_Insert(anh, 2026, 1, 3)
        dal.GiayToNamHe_Insert(bang, 2026, 2, 3)
        Assert.Equal(1, dal.GiayToNamHe_Delete(cmnd, 2026, 1, 3))
        ' After CMND is removed, only the photo paper remains. It is listed under the name set by
        ' GiayTo_Update, so the requirement list reads names from the catalogue.
        Dim required As DataTable = dal.GiayToNamHe_Load_List(2026, 1, 3)
        Assert.Equal(1, required.Rows.Count)
        Assert.Equal("Ảnh 4x6", required.Rows(0)("Ten_giay_to"))

        Assert.Equal(1, dal.GiayTo_Delete(bang))
        Dim catalogue As DataTable = dal.GiayTo_Load_List()
        ' The catalogue lists papers in insertion order, without the deleted BANG.
        Assert.Equal({"CMND", "ANH46"}, catalogue.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Ma_giay_to"))).ToArray())
    End Sub

    <Fact>
    Public Sub A_call_the_procedure_rejects_reaches_the_caller()
        ' Only @Ten_giay_to is sent. The server's error about the missing @Nam_nhap_hoc reaches
        ' the caller as a SqlException from ExecuteSP.
        Dim ex = Assert.Throws(Of SqlException)(Sub() TELVILIOConnect.Connect.ExecuteSP("STU_GiayToNhapHoc_Insert", New SqlParameter("@Ten_giay_to", "x")))
        Assert.Contains("expects parameter '@Nam_nhap_hoc'", ex.Errors(0).Message)
    End Sub
End Class
