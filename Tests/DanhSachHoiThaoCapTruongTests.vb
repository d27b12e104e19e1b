Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: keep school-level thesis seminars and their attendance.
''' </summary>
Public Class DanhSachHoiThaoCapTruongTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New DanhSachHoiThaoCapTruong_DataAccess()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Builds a seminar with a fixed time and grade. Callers give the topic, the round and the
    ''' name.
    ''' </summary>
    Private Function HT(deTai As Integer, lan As Integer, ten As String) As TELVILIODanhSachHoiThaoCapTruong
        Return New TELVILIODanhSachHoiThaoCapTruong With {.ID_de_tai = deTai, .Lan = lan, .Ten_hoi_thao = ten, .Thoi_gian = #2026-03-10 08:30:00#, .Danh_gia = 1}
    End Function

    ''' <summary>
    ''' Builds one attendance row: seminar id, role and staff code.
    ''' </summary>
    Private Function CT(id As Integer, chucDanh As Integer, ma As String) As TELVILIODanhSachHoiThaoCapTruong
        Return New TELVILIODanhSachHoiThaoCapTruong With {.ID_hoi_thao = id, .ID_chuc_danh = chucDanh, .Ma_cb = ma}
    End Function

    <Fact>
    Public Sub Keeps_seminars_and_their_attendance()
        ' Only T01 has a staff row; T02 is added below with none.
        fx.Seed("INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('T01', N'Le Van An');")
        ' Topic ids 101 and 102 have no seeded rows, yet the inserts and loads by seminar id still
        ' work.
        Dim id1 = da.DanhSachHoiThaoCapTruong_Insert(HT(101, 1, "A"))
        Dim id2 = da.DanhSachHoiThaoCapTruong_Insert(HT(102, 1, "B"))
        ' The update changes the round and time as well as the name, and all three are read back.
        Dim s = HT(101, 2, "A2") : s.ID_hoi_thao = id1 : s.Thoi_gian = #2026-04-02 14:00:00#
        Assert.Equal(1, da.DanhSachHoiThaoCapTruong_Update(s))
        Dim r = da.DanhSachHoiThaoCapTruong_Load(id1).Rows(0)
        Assert.Equal("A2", r("Ten_hoi_thao"))
        Assert.Equal(2, CInt(r("Lan")))
        Assert.Equal(#2026-04-02 14:00:00#, CDate(r("Thoi_gian")))

        Dim ct1 = da.DanhSachHoiThaoCapTruongChiTiet_Insert(CT(id1, 1, "T01"))
        da.DanhSachHoiThaoCapTruongChiTiet_Insert(CT(id1, 2, "T02"))
        da.DanhSachHoiThaoCapTruongChiTiet_Insert(CT(id2, 1, "T01"))
        ' Returns a table whose first cell is the number of rows changed.
        Dim upd = da.DanhSachHoiThaoCapTruongChiTiet_Update(New TELVILIODanhSachHoiThaoCapTruong With {.ID_hoi_thao_chi_tiet = ct1, .IsVang_mat = True})
        Assert.Equal(1, CInt(upd.Rows(0)(0)))
        Dim dt = da.DanhSachHoiThaoCapTruongChiTiet_Load(id1)
        Assert.Equal(2, dt.Rows.Count)
        ' The staff name is joined from PLAN_CanBo. T02's row is still listed without one, making
        ' two rows.
        Assert.Equal("Le Van An", dt.Rows(0)("Ho_ten"))
        Assert.True(CBool(dt.Rows(0)("IsVang_mat")))
        Assert.False(CBool(dt.Rows(1)("IsVang_mat")))

        ' Deleting attendance by seminar removes both of the first seminar's rows and leaves the
        ' second seminar's one.
        Assert.Equal(2, da.DanhSachHoiThaoCapTruongChiTiet_Delete(id1))
        Assert.Equal(1, da.DanhSachHoiThaoCapTruongChiTiet_Load(id2).Rows.Count)
        Assert.Equal(1, da.DanhSachHoiThaoCapTruong_Delete(id2))
        Assert.Equal(0, da.DanhSachHoiThaoCapTruong_Load(id2).Rows.Count)
        ' Deleting a seminar that is already gone returns 0.
        Assert.Equal(0, da.DanhSachHoiThaoCapTruong_Delete(id2))
    End Sub

    <Fact>
    Public Sub Lists_one_round_for_the_listed_classes()
        ' Seeds three students in three classes, each with one topic named after the student's
        ' code.
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV71', N'Hoang Minh', 9701);" &
                "INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV72', N'Pham Lan', 9702);" &
                "INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV73', N'Vu Hai', 9703);" &
                "INSERT INTO SDH_DeTai (Ten_de_tai, ID_sv) SELECT Ma_sv, ID_sv FROM STU_HoSoSinhVien WHERE ID_lop > 9700;")
        ' Ordered by topic name, so rows 0 to 2 belong to SV71, SV72 and SV73.
        Dim deTai = TELVILIOConnect.Connect.SelectTable("SELECT ID_de_tai FROM SDH_DeTai WHERE Ten_de_tai LIKE 'SV7%' ORDER BY Ten_de_tai")
        For i = 0 To 2
            da.DanhSachHoiThaoCapTruong_Insert(HT(CInt(deTai.Rows(i)(0)), 7, "L7"))
        Next
        ' A round 8 seminar exists only for SV71.
        da.DanhSachHoiThaoCapTruong_Insert(HT(CInt(deTai.Rows(0)(0)), 8, "L8"))

        ' Round 7 for classes 9701 and 9703 leaves out SV72's class and returns SV71 then SV73.
        Dim dt = da.DanhSachHoiThaoCapTruong_LoadByID_lops(7, "9701,9703")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("SV71", dt.Rows(0)("Ma_sv"))
        Assert.Equal("SV73", dt.Rows(1)("Ma_sv"))
        ' Round 8 is found through class 9701 and not through 9702 alone.
        Assert.Equal(1, da.DanhSachHoiThaoCapTruong_LoadByID_lops(8, "9701,9702").Rows.Count)
        Assert.Equal(0, da.DanhSachHoiThaoCapTruong_LoadByID_lops(8, "9702").Rows.Count)
    End Sub
End Class
