Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Tests for DeTai_DataAccess that use the database shared through the class fixture. Each test
''' seeds its own students and staff under distinct codes and resolves their ids through IdOf, so no
''' assertion depends on fixed ids.
''' </summary>
Public Class DeTaiTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own
    ''' DeTai_DataAccess.
    ''' </summary>
    Private ReadOnly da As New DeTai_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ' The id of a seeded student (sv) or staff member (cb) by code, 0 if none.
    Private Shared Function IdOf(what As String, code As String) As Integer
        ' A `what` of "sv" reads STU_HoSoSinhVien and any other value reads PLAN_CanBo. The column
        ' names are built from the same text, for example ID_cb and Ma_cb. MAX wrapped in COALESCE
        ' always returns exactly one row, so Rows(0)(0) is safe to read, and a code that matches
        ' no seeded row gives 0 instead of an empty table.
        Return CInt(TELVILIOConnect.Connect.SelectTable("SELECT COALESCE(MAX(ID_" & what & "), 0) FROM " &
            If(what = "sv", "STU_HoSoSinhVien", "PLAN_CanBo") & " WHERE Ma_" & what & " = '" & code & "'").Rows(0)(0))
    End Function

    ''' <summary>
    ''' Builds a topic whose title is "T " &amp; ma, so "DT1" becomes "T DT1", which the first test
    ''' checks. Every topic gets Nam 2031 and Dot 2, which Load_NamDot is later searched for. The
    ''' student id is stored as text (CStr) while the staff ids stay integers.
    ''' </summary>
    Private Function Topic(sv As String, ma As String, cb1 As String, cb2 As String) As TELVILIODeTai
        Return New TELVILIODeTai With {.ID_sv = New TELVILIODanhSachSinhVien With {.ID_sv = CStr(IdOf("sv", sv))},
            .ID_cb_1 = New TELVILIOCanBo With {.ID_cb = IdOf("cb", cb1)}, .ID_cb_2 = New TELVILIOCanBo With {.ID_cb = IdOf("cb", cb2)},
            .Ma_de_tai = ma, .Ten_de_tai = "T " & ma, .Nam = 2031, .Dot = 2, .Muc_tieu = "M", .Noi_dung = "N"}
    End Function

    <Fact>
    Public Sub Registers_topics_and_lists_them_by_class()
        ' Two students are seeded in class 61 and one in class 62, which is what the class filters
        ' below count.
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV101', 'An', 61), ('SV102', 'Binh', 61), ('SV103', 'Chi', 62);
                 INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('CB111', 'Thay Hai'), ('CB112', 'Co Ba');")
        Dim a = da.Insert_DeTai(Topic("SV101", "DT1", "CB111", "CB112"))
        ' An empty second supervisor code resolves to staff id 0 through IdOf.
        Dim b = da.Insert_DeTai(Topic("SV102", "DT2", "CB112", ""))
        da.Insert_DeTai(Topic("SV103", "DT3", "CB111", ""))
        ' Insert_DeTai returns the new row's id, and the ids grow with each insert.
        Assert.True(a > 0 AndAlso b > a)
        ' The class filter is a comma-separated string of class ids. "61" matches only SV101 and
        ' SV102, and each row carries the supervisors' names as Ho_ten_cb_1 and Ho_ten_cb_2.
        Dim dt = da.Load_DanhSachDeTai("61")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("T DT1", dt.Rows(0)("Ten_de_tai"))
        Assert.Equal("Thay Hai", dt.Rows(0)("Ho_ten_cb_1"))
        Assert.Equal("Co Ba", dt.Rows(0)("Ho_ten_cb_2"))
        ' With "62,61" the two classes together cover all three topics.
        Assert.Equal(3, da.Load_DanhSachDeTai("62,61").Rows.Count)
        ' All three topics share year 2031 and round 2, yet Load_NamDot yields a single row for
        ' that pair.
        Assert.Equal(1, da.Load_NamDot().Select("Nam = 2031 AND Dot_bao_ve = 2").Length)
    End Sub

    <Fact>
    Public Sub Checks_a_students_topic_and_deletes_only_its_row()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV201', 'Dung', 63), ('SV202', 'Em', 63);")
        ' Both supervisor codes are empty, so both staff ids are 0.
        Dim a = da.Insert_DeTai(Topic("SV201", "DT4", "", ""))
        da.Insert_DeTai(Topic("SV202", "DT5", "", ""))
        Assert.True(da.CheckExist_IDSV(IdOf("sv", "SV201")))
        ' Adding 1000 to a real id gives an id with no topic, so the check returns False.
        Assert.False(da.CheckExist_IDSV(IdOf("sv", "SV202") + 1000))
        ' Delete_DeTai returns the number of rows removed: 1 the first time, 0 once the row is
        ' gone.
        Assert.Equal(1, da.Delete_DeTai(a))
        Assert.Equal(0, da.Delete_DeTai(a))
        Assert.False(da.CheckExist_IDSV(IdOf("sv", "SV201")))
        Assert.True(da.CheckExist_IDSV(IdOf("sv", "SV202")))
        ' The test expects a NullReferenceException when ID_cb_2 is Nothing. The check after it
        ' shows that SV201 is left with no topic row.
        Dim noSupervisor = Topic("SV201", "DT6", "", "")
        noSupervisor.ID_cb_2 = Nothing
        Assert.Throws(Of NullReferenceException)(Sub() da.Insert_DeTai(noSupervisor))
        Assert.False(da.CheckExist_IDSV(IdOf("sv", "SV201")))
    End Sub

    <Fact>
    Public Sub Keeps_defence_councils_and_their_members()
        fx.Seed("INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('CB301', 'Giang'), ('CB302', 'Hoa');")
        ' One council object is reused. Renaming it and then changing Dot_hd gives two councils in
        ' round 1 of 2032 and one in round 2. That is why Load_DanhSachHoiDong(1, 2032) returns 2;
        ' note its argument order is round, then year.
        Dim hd = New TELVILIODeTai With {.So_qd = "QD1", .Ngay_lap = #2032-03-01#, .Ten_hd = "HD1", .Nam_hd = 2032, .Dot_hd = 1, .ID_tb = 5}
        Dim h1 = da.Insert_HoiDong(hd)
        hd.Ten_hd = "HD2" : Dim h2 = da.Insert_HoiDong(hd)
        hd.Dot_hd = 2 : da.Insert_HoiDong(hd)
        Assert.Equal(2, da.Load_DanhSachHoiDong(1, 2032).Rows.Count)
        For Each cb In {"CB301", "CB302"}
            ' The role id comes from the code's last two digits: "CB301".Substring(4) is "01",
            ' giving 1, and "CB302" gives 2.
            da.Insert_HoiDongChiTiet(New TELVILIODeTai With {.ID_hd = h1, .Cb_hd = New TELVILIOCanBo With {.ID_cb = IdOf("cb", cb)}, .ID_chuc_danh_hd = CInt(cb.Substring(4))})
        Next
        Dim m2 = da.Insert_HoiDongChiTiet(New TELVILIODeTai With {.ID_hd = h2, .Cb_hd = New TELVILIOCanBo With {.ID_cb = IdOf("cb", "CB301")}, .ID_chuc_danh_hd = 1})
        ' This update finds the member by council id and staff code (Ma_cb), not by ID_cb. CB302
        ' is a member of h1, so 1 row changes. CB399 was never seeded, so 0 rows change.
        Dim upd = New TELVILIODeTai With {.ID_hd = h1, .Cb_hd = New TELVILIOCanBo With {.Ma_cb = "CB302"}, .ID_chuc_danh_hd = 0}
        Assert.Equal(1, da.Update_HoiDongChiTiet(upd))
        upd.Cb_hd.Ma_cb = "CB399"
        Assert.Equal(0, da.Update_HoiDongChiTiet(upd))
        Dim dt = da.Load_DanhSachHoiDongChiTiet(h1)
        Assert.Equal(2, dt.Rows.Count)
        ' Hoa's role has just been set to 0, and the test expects Hoa ahead of Giang, whose role
        ' is 1.
        Assert.Equal("Hoa", dt.Rows(0)("Ho_ten"))
        ' Deleting council h1 also leaves it with no member rows to load.
        Assert.Equal(1, da.Delete_HoiDong(h1))
        Assert.Equal(0, da.Load_DanhSachHoiDongChiTiet(h1).Rows.Count)
        Assert.Equal(1, da.Delete_HoiDongChiTiet(m2))
        Assert.Equal(0, da.Load_DanhSachHoiDongChiTiet(h2).Rows.Count)
        ' Only h2 remains in round 1 of 2032.
        Assert.Equal(1, da.Load_DanhSachHoiDong(1, 2032).Rows.Count)
    End Sub
End Class
