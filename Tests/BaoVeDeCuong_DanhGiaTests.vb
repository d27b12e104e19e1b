Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: record the committee's evaluation of the proposal defence, open and closed (Kin), and
''' check whether it is done.
''' </summary>
Public Class BaoVeDeCuong_DanhGiaTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New BaoVeDeCuong_DanhGia_DataAccess()
    Private ReadOnly hd As New BaoVeDeCuong_HoiDong_DataAccess()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Records_and_checks_the_open_evaluation()
        ' Two students are seeded so that each check can be shown to ignore the other student's
        ' evaluation; index 0 is ID_sv and index 1 is the idea id.
        Dim sv = BaoVeDeCuong_HoiDongTests.SeedIdea(fx, "NCS11")
        Dim sv2 = BaoVeDeCuong_HoiDongTests.SeedIdea(fx, "NCS12")
        Dim h1 = hd.BaoVeDeCuong_HoiDong_Insert(BaoVeDeCuong_HoiDongTests.HoiDong(sv(1), 1))
        Dim h2 = hd.BaoVeDeCuong_HoiDong_Insert(BaoVeDeCuong_HoiDongTests.HoiDong(sv2(1), 1))
        ' The check takes the student's ID_sv, not the committee id, and it is False while a
        ' committee exists but has no evaluation.
        Assert.False(da.BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia(sv(0)))
        Dim e As New TELVILIOBaoVeDeCuong_DanhGia With {.ID_y_tuong_hoi_dong_de_cuong = h1, .Danh_gia_cb1 = True, .Danh_gia_cb2 = True, .Ket_luan_hoi_dong = True, .Y_kien_hoi_dong = "Dat"}
        ' The insert returns the new evaluation's id, and it is stored back on e so that Update
        ' and Delete below can find the row.
        e.ID_hoi_dong_danh_gia_de_cuong = da.BaoVeDeCuong_DanhGia_Insert(e)
        ' An evaluation with every score left at its default still makes the second student's
        ' check True.
        da.BaoVeDeCuong_DanhGia_Insert(New TELVILIOBaoVeDeCuong_DanhGia With {.ID_y_tuong_hoi_dong_de_cuong = h2})
        Assert.True(da.BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia(sv(0)))
        e.Danh_gia_cb2 = False : e.Y_kien_hoi_dong = "Sua lai"
        Assert.Equal(1, da.BaoVeDeCuong_DanhGia_Update(e))
        ' Load is keyed by student and brings back the committee's data with the evaluation,
        ' including the third member's name that HoiDong sets.
        Dim r = da.BaoVeDeCuong_DanhGia_Load(sv(0)).Rows(0)
        Assert.True(CBool(r("Danh_gia_cb1")))
        Assert.False(CBool(r("Danh_gia_cb2")))
        Assert.Equal("Sua lai", r("Y_kien_hoi_dong"))
        Assert.Equal("Ngo Bao", r("Ho_ten_cb3"))

        Assert.Equal(1, da.BaoVeDeCuong_DanhGia_Delete(e.ID_hoi_dong_danh_gia_de_cuong))
        ' Deleting the first student's evaluation leaves the second student's evaluation in place.
        Assert.False(da.BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia(sv(0)))
        Assert.True(da.BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia(sv2(0)))
        ' Deleting a committee takes its evaluation with it.
        hd.BaoVeDeCuong_HoiDong_Delete(h2)
        ' The open check follows the committee: once h2 is gone, the second student reads as not
        ' evaluated.
        Assert.False(da.BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia(sv2(0)))
    End Sub

    <Fact>
    Public Sub Records_and_checks_the_closed_evaluation_apart()
        Dim sv = BaoVeDeCuong_HoiDongTests.SeedIdea(fx, "NCS13")
        ' The closed committee and its evaluation are kept apart from the open ones, so the open
        ' check below stays False for this student.
        Dim h1 = hd.BaoVeDeCuong_HoiDongKin_Insert(BaoVeDeCuong_HoiDongTests.HoiDong(sv(1), 1))
        Dim e As New TELVILIOBaoVeDeCuong_DanhGia With {.ID_y_tuong_hoi_dong_de_cuong = h1, .Danh_gia_cb1 = True, .Y_kien_hoi_dong = "Kin"}
        e.ID_hoi_dong_danh_gia_de_cuong = da.BaoVeDeCuong_DanhGia_HoiDongKin_Insert(e)
        Assert.True(da.BaoVeDeCuong_DanhGia_HoiDongKin_CheckDanhGia(sv(0)))
        Assert.False(da.BaoVeDeCuong_DanhGia_HoiDong_CheckDanhGia(sv(0)))
        e.Ket_luan_hoi_dong = True
        ' Update of the closed evaluation also returns the count of rows changed, here 1.
        Assert.Equal(1, da.BaoVeDeCuong_DanhGia_HoiDongKin_Update(e))
        Dim dt = da.BaoVeDeCuong_DanhGia_HoiDongKin_Load(sv(0))
        ' Exactly one closed evaluation row comes back for the student.
        Assert.Equal(1, dt.Rows.Count)
        Assert.True(CBool(dt.Rows(0)("Ket_luan_hoi_dong")) AndAlso CBool(dt.Rows(0)("Danh_gia_cb1")))
        Assert.Equal("Kin", dt.Rows(0)("Y_kien_hoi_dong"))
        Assert.Equal(1, da.BaoVeDeCuong_DanhGia_HoiDongKin_Delete(e.ID_hoi_dong_danh_gia_de_cuong))
        ' After the delete, the closed check for the student is False again.
        Assert.False(da.BaoVeDeCuong_DanhGia_HoiDongKin_CheckDanhGia(sv(0)))
    End Sub
End Class
