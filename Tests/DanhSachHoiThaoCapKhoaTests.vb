Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: keep faculty-level thesis seminars and their attendance.
''' </summary>
Public Class DanhSachHoiThaoCapKhoaTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New DanhSachHoiThaoCapKhoa_DataAccess()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Builds a round 1 seminar with a fixed time and grade. Callers give the topic and the
    ''' content.
    ''' </summary>
    Private Function HT(deTai As Integer, noiDung As String) As TELVILIODanhSachHoiThaoCapKhoa
        Return New TELVILIODanhSachHoiThaoCapKhoa With {.ID_de_tai = deTai, .Lan = 1, .Ten_hoi_thao = "Khoa", .Noi_dung = noiDung, .Thoi_gian = #2026-05-20 09:00:00#, .Danh_gia = 2}
    End Function

    <Fact>
    Public Sub Keeps_seminars_and_their_attendance()
        ' Seeds one student in class 9801 with one topic, so the class filter finds exactly that
        ' seminar.
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV81', N'Dang Thu', 9801);" &
                "INSERT INTO SDH_DeTai (Ten_de_tai, ID_sv) SELECT N'DT81', ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv = 'SV81';")
        Dim deTai = CInt(TELVILIOConnect.Connect.SelectTable("SELECT ID_de_tai FROM SDH_DeTai WHERE Ten_de_tai = N'DT81'").Rows(0)(0))
        Dim id1 = da.DanhSachHoiThaoCapKhoa_Insert(HT(deTai, "Chuong 1"))
        ' This seminar's topic id has no topic row. It stays outside the class list but gives
        ' attendance that the deletes below must spare.
        Dim id2 = da.DanhSachHoiThaoCapKhoa_Insert(HT(deTai + 1000, "Chuong 2"))
        ' Update is keyed by ID_hoi_thao, so the first seminar's id is set on a fresh object.
        Dim s = HT(deTai, "Chuong 1 sua") : s.ID_hoi_thao = id1
        Assert.Equal(1, da.DanhSachHoiThaoCapKhoa_Update(s))
        ' Round 1 for class 9801 returns only the first seminar, already carrying its updated
        ' content.
        Dim dt = da.DanhSachHoiThaoCapKhoa_LoadByID_lops(1, "9801")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("Chuong 1 sua", dt.Rows(0)("Noi_dung"))
        Assert.Equal("DT81", da.DanhSachHoiThaoCapKhoa_Load(id1).Rows(0)("Ten_de_tai"))

        Dim ct1 = da.DanhSachHoiThaoCapKhoaChiTiet_Insert(New TELVILIODanhSachHoiThaoCapKhoa With {.ID_hoi_thao = id1, .ID_chuc_danh = 1, .Ma_cb = "K01"})
        da.DanhSachHoiThaoCapKhoaChiTiet_Insert(New TELVILIODanhSachHoiThaoCapKhoa With {.ID_hoi_thao = id1, .ID_chuc_danh = 3, .Ma_cb = "K02", .IsVang_mat = True})
        da.DanhSachHoiThaoCapKhoaChiTiet_Insert(New TELVILIODanhSachHoiThaoCapKhoa With {.ID_hoi_thao = id2, .ID_chuc_danh = 1, .Ma_cb = "K01"})
        ' The update sets absence on the attendance row chosen by ID_hoi_thao_chi_tiet, so K01
        ' ends up absent like K02.
        da.DanhSachHoiThaoCapKhoaChiTiet_Update(New TELVILIODanhSachHoiThaoCapKhoa With {.ID_hoi_thao_chi_tiet = ct1, .IsVang_mat = True})
        dt = da.DanhSachHoiThaoCapKhoaChiTiet_Load(id1)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("K02", dt.Rows(1)("Ma_cb"))
        Assert.True(CBool(dt.Rows(0)("IsVang_mat")) AndAlso CBool(dt.Rows(1)("IsVang_mat")))

        ' Deleting a seminar takes its attendance rows with it, and no other seminar's.
        Assert.Equal(1, da.DanhSachHoiThaoCapKhoa_Delete(id1))
        Assert.Equal(0, da.DanhSachHoiThaoCapKhoaChiTiet_Load(id1).Rows.Count)
        Assert.Equal(1, da.DanhSachHoiThaoCapKhoaChiTiet_Load(id2).Rows.Count)
        ' Once the seminar delete has taken its attendance, deleting that attendance again finds
        ' nothing and returns 0.
        Assert.Equal(0, da.DanhSachHoiThaoCapKhoaChiTiet_Delete(id1))
    End Sub

    <Fact>
    Public Sub A_seminar_without_a_date_fails_to_the_caller()
        ' An unset Date is Date.MinValue, which lies below the range of SQL Server's datetime, so
        ' the conversion throws SqlTypeException.
        Dim s = HT(1, "x") : s.Thoi_gian = Nothing
        Assert.Throws(Of System.Data.SqlTypes.SqlTypeException)(Function() da.DanhSachHoiThaoCapKhoa_Insert(s))
    End Sub
End Class
