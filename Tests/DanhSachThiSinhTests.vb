Imports Xunit
Imports TELVILIO.DataAccess

''' <summary>
''' Job: organise an entrance exam round (Nam_tuyen_sinh, ID_he 1, Dot_thi 1; each test its own year).
''' </summary>
Public Class DanhSachThiSinhTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly d As New DanhSachThiSinh_DataAccess
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ' Seeds the round's candidates (no call writes them), named as given, admission round = year * 10 + the digit
    ' after the name ("An1"), and enters them with candidate numbers 001, 002, ... when numbered.
    Private Function Round(year As Integer, numbered As Boolean, ParamArray names() As String) As Integer()
        ' For example, year 3401 and name "Chi2" give Ma_ho_so "3401Chi2" and 34012 as both
        ' ID_dot_tuyen and ID_chuyen_nganh. Every candidate is seeded as admitted (Trung_tuyen 1).
        For Each n In names
            fx.Seed(String.Format("INSERT INTO TS_DanhSachThiSinh (Ma_ho_so, Ho_ten, Nam_tuyen_sinh, ID_he, Dot_thi, ID_dot_tuyen, ID_chuyen_nganh, Trung_tuyen) " &
                                  "VALUES ('{0}{1}', '{1}', {0}, 1, 1, {2}, {2}, 1);", year, n, year * 10 + CInt(n.Substring(n.Length - 1))))
        Next
        ' With True the list returns every candidate of the year's round, whether entered or not.
        ' The order of these ids fixes who gets which number.
        Dim ids = d.Load_DanhSachThiSinh_TheoDotThi(year, 1, 1, True).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ID_thi_sinh"))).ToArray()
        If numbered Then
            For i = 0 To ids.Length - 1
                ' Numbers are zero-padded to three digits, so the third id gets "003".
                Assert.True(d.Insert_TS_ToChucThiChiTiet(1, year, 1, ids(i), (i + 1).ToString("000"), Nothing) > 0)
            Next
        End If
        Return ids
    End Function

    ''' <summary>
    ''' Returns the detail-row ids of the round's entered candidates. These ids are what room and
    ''' subject entries take.
    ''' </summary>
    Private Function ChiTiet(year As Integer) As Integer()
        Return d.Load_DanhSachThiSinh_DuThi_DotThi(year, 1, 1).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ID_thi_TS_chi_tiet"))).ToArray()
    End Function

    ' Subject 11 of the round with every sitting candidate entered for it; returns ID_thi_TS.
    Private Function Subject(year As Integer) As Integer
        ' Creates subject 11 on 1 July for 90 minutes. The score test passes True in the eighth
        ' argument to make score updates refuse.
        Dim t = d.Insert_TS_ToChucThi_MonThi(1, year, 1, 11, #7/1/2026#, 90, 1, False, "7:30")
        For Each c In ChiTiet(year)
            ' Adds one row per entered candidate for this subject. Later per-subject lists and
            ' score updates work on these rows.
            Assert.True(d.Insert_TS_ToChucThi_GanPhong(t, c, False, Nothing) > 0)
        Next
        Return t
    End Function

    <Fact>
    Public Sub Numbering_lists_the_round_and_gives_candidate_numbers()
        ' A second round in another year holds Dung1, who must stay out of year 3101's lists.
        Dim ids = Round(3101, False, "An1", "Binh1", "Chi1")
        Round(3102, False, "Dung1")
        ' With False the list gives candidates not yet entered, here all three.
        Assert.Equal(3, d.Load_DanhSachThiSinh_TheoDotThi(3101, 1, 1, False).Rows.Count)
        Dim c1 = d.Insert_TS_ToChucThiChiTiet(1, 3101, 1, ids(0), "001", Nothing)
        Dim c2 = d.Insert_TS_ToChucThiChiTiet(1, 3101, 1, ids(1), "002", "late")
        Assert.True(c1 > 0 AndAlso c2 > c1)
        ' Entering an already entered candidate returns 0 and keeps the first number.
        Assert.Equal(0, d.Insert_TS_ToChucThiChiTiet(1, 3101, 1, ids(0), "009", Nothing))
        Dim rest = d.Load_DanhSachThiSinh_TheoDotThi(3101, 1, 1, False)
        ' Only Chi1 is left unentered.
        Assert.Equal("Chi1", rest.Rows.Cast(Of DataRow).Single()("Ho_ten"))
        ' Returns the round's highest candidate number, "002" at this point.
        Assert.Equal("002", d.Load_DanhSachThiSinh_DuThi_DotThi_SBD_Max(3101, 1, 1, 0, 3).Rows(0)("So_bao_danh"))
        Assert.Equal(1, d.Update_TS_ToChucThiChiTiet_SBD(1, 3101, 1, ids(1), "007"))
        ' Chi1 was never entered, so renumbering Chi1 changes nothing and returns 0.
        Assert.Equal(0, d.Update_TS_ToChucThiChiTiet_SBD(1, 3101, 1, ids(2), "008"))
        Assert.Equal("007", d.Load_DanhSachThiSinh_DuThi_DotThi_SBD_Max(3101, 1, 1, 0, 3).Rows(0)("So_bao_danh"))
        ' With True every candidate is listed again, carrying the current number where one exists.
        Dim all = d.Load_DanhSachThiSinh_TheoDotThi(3101, 1, 1, True)
        Assert.Equal(3, all.Rows.Count)
        Assert.Equal("007", all.Select("Ho_ten = 'Binh1'")(0)("So_bao_danh"))
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi(3101, 1, 1).Rows.Count)
    End Sub

    <Fact>
    Public Sub Rooms_take_candidates_and_the_round_allocation_is_undone()
        Dim ids = Round(3201, True, "An1", "Binh1", "Chi1")
        ' The room ids rise with each insert.
        Dim r1 = d.Insert_TS_ToChucThi_PhongThi("P101", 101, 2, 2)
        Dim r2 = d.Insert_TS_ToChucThi_PhongThi("P102", 102, 2, 1)
        Assert.True(r1 > 0 AndAlso r2 > r1)
        Assert.Equal(1, d.Update_TS_ToChucThiChiTiet(1, 3201, 1, ids(0), r1))
        Assert.Equal(1, d.Update_TS_ToChucThiChiTiet(1, 3201, 1, ids(1), r1))
        ' Year 3202 has no entry for this candidate, so the room update returns 0.
        Assert.Equal(0, d.Update_TS_ToChucThiChiTiet(1, 3202, 1, ids(2), r2))
        Assert.Equal("Chi1", d.Load_DanhSachThiSinh_DuThi_DotThi_ChuaPhanPhong(3201, 1, 1).Rows.Cast(Of DataRow).Single()("Ho_ten"))
        ' Once two candidates sit in r1, only r2 is still offered for allocation.
        Dim free = d.Load_DanhSachPhongThi_DotThi_ChuaPhanPhong(3201, 1, 1).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ID_phong_thi")))
        Assert.Contains(r2, free)
        Assert.DoesNotContain(r1, free)
        Assert.Equal(1, d.Update_TS_ToChucThiChiTiet(1, 3201, 1, ids(2), r2))
        Dim rooms = d.Load_DanhSachPhongThi_DotThi(3201, 1, 1)
        Assert.Equal(2, rooms.Rows.Count)
        ' Each room row counts its allocated candidates: two in P101.
        Assert.Equal(2, CInt(rooms.Select("Ten_phong_thi = 'P101'")(0)("So_thi_sinh_da_xep")))
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_Phong(3201, 1, 1, r1).Rows.Count)
        ' Undoing the allocation clears rooms for all three entered candidates. The round then
        ' shows no rooms and three unallocated candidates.
        Assert.Equal(3, d.Delete_TS_ToChucThiChiTiet_PhanPhongThi(1, 3201, 1))
        Assert.Equal(0, d.Load_DanhSachPhongThi_DotThi(3201, 1, 1).Rows.Count)
        Assert.Equal(3, d.Load_DanhSachThiSinh_DuThi_DotThi_ChuaPhanPhong(3201, 1, 1).Rows.Count)
    End Sub

    <Fact>
    Public Sub Exam_subjects_are_kept_once_and_changed()
        ' A subject is kept once per round, so a second insert of subject 11 returns 0 even with
        ' another date.
        Dim t = d.Insert_TS_ToChucThi_MonThi(1, 3301, 1, 11, #7/1/2026#, 90, 1, False, "7:30")
        Assert.True(t > 0)
        Assert.True(d.Insert_TS_ToChucThi_MonThi(1, 3301, 1, 12, #7/1/2026#, 60, 1, False, Nothing) > t)
        Assert.Equal(0, d.Insert_TS_ToChucThi_MonThi(1, 3301, 1, 11, #7/3/2026#, 90, 1, False, "7:30"))
        ' Update is keyed by round and subject. Subject 13 was never inserted and returns 0, while
        ' the last argument is stored as the check-in time read back below.
        Assert.Equal(1, d.Update_TS_ToChucThi_MonThi(1, 3301, 1, 11, #7/2/2026#, 120, 2, False, "8:00", "7:00"))
        Assert.Equal(0, d.Update_TS_ToChucThi_MonThi(1, 3301, 1, 13, #7/2/2026#, 120, 2, False, "8:00", "7:00"))
        Dim row = d.Load_DanhSachToChucThi_DotThi_MonThi(3301, 1, 1, 11).Rows.Cast(Of DataRow).Single()
        Assert.Equal(t, CInt(row("ID_thi_TS")))
        Assert.Equal(#7/2/2026#, CDate(row("Ngay_thi")))
        Assert.Equal(120, CInt(row("Thoi_gian_lam_bai")))
        Assert.Equal("7:00", row("Thoi_gian_lam_thu_tuc"))
        ' An unset date is refused before the procedure runs and reaches the caller.
        Assert.ThrowsAny(Of Data.SqlTypes.SqlTypeException)(Sub() d.Update_TS_ToChucThi_MonThi(1, 3301, 1, 11, Date.MinValue, 1, 1, False, "", ""))
    End Sub

    <Fact>
    Public Sub Bags_and_anonymous_codes_per_subject()
        ' An1 and Binh1 fall in admission round 34011, Chi2 in 34012.
        Round(3401, True, "An1", "Binh1", "Chi2")
        Dim c = ChiTiet(3401)
        Dim t = Subject(3401)
        ' The helper already entered every candidate, so a second insert for c(2) returns 0. The
        ' save call instead updates the existing row and returns 1.
        Assert.Equal(0, d.Insert_TS_ToChucThi_GanPhong(t, c(2), True, "x"))
        Assert.Equal(1, CInt(d.Save_TS_ToChucThi_GanPhong_MienThi(t, c(2), True, "exempt")))
        ' With c(2) marked exempt, two of the three candidates are listed for bagging.
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_MonThi_DongTui(3401, 1, 1, 11).Rows.Count)
        ' Gives the two remaining candidates anonymous codes in bag 1.
        Assert.Equal(1, d.Update_TS_ToChucThi_GanPhong_SoPhach(t, c(0), 1, "0001"))
        Assert.Equal(1, d.Update_TS_ToChucThi_GanPhong_SoPhach(t, c(1), 1, "0002"))
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_TuiThi_TheoMon(3401, 1, 1, 11, 1).Rows.Count)
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_TuiThi_TheoMon_DaDongTui(3401, 1, 1, 11, 0).Rows.Count)
        Assert.Equal(0, d.Load_DanhSachThiSinh_DuThi_DotThi_ChuaDongTuiThi_TheoMon(3401, 1, 1, 11, 2).Rows.Count)
        ' Returns the highest anonymous code for the subject, "0002".
        Assert.Equal("0002", d.Load_DanhSachThiSinh_DuThi_DotThi_So_phach_Max(3401, 1, 1, 0, 11, 4).Rows(0)("So_phach"))
        ' The single bag row counts its two papers and starts at code "0001".
        Dim bag = d.Load_DanhSachTuiThi_DotThi_TheoMonThi(3401, 1, 1, 11).Rows.Cast(Of DataRow).Single()
        Assert.Equal(2, CInt(bag("So_bai_thi")))
        Assert.Equal("0001", bag("Tu_so_phach"))
        ' The variant filtered to admission round 34012 finds no bag, since only 34011 candidates
        ' were bagged.
        Assert.Equal(0, d.Load_DanhSachTuiThi_DotThi_TheoMonThi_SDH(3401, 1, 1, 11, 34012).Rows.Count)
        ' Removing bag 1 clears both papers and returns 2. Both candidates then show as not yet
        ' bagged.
        Assert.Equal(2, d.Update_TS_ToChucThi_GanPhong_XoaTui(t, 1))
        Assert.Equal(0, d.Load_DanhSachTuiThi_DotThi_TheoMonThi(3401, 1, 1, 11).Rows.Count)
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_ChuaDongTuiThi_TheoMon(3401, 1, 1, 11, 1).Rows.Count)
    End Sub

    <Fact>
    Public Sub Lists_by_room_subject_and_admission_round()
        ' An1 and Binh1 (admission round 35011) share r1, and Chi2 (35012) sits in r2.
        Dim ids = Round(3501, True, "An1", "Binh1", "Chi2")
        Dim r1 = d.Insert_TS_ToChucThi_PhongThi("P201", 201, 2, 1)
        Dim r2 = d.Insert_TS_ToChucThi_PhongThi("P202", 202, 2, 1)
        d.Update_TS_ToChucThiChiTiet(1, 3501, 1, ids(0), r1)
        d.Update_TS_ToChucThiChiTiet(1, 3501, 1, ids(1), r1)
        d.Update_TS_ToChucThiChiTiet(1, 3501, 1, ids(2), r2)
        Subject(3501)
        Assert.Equal(3, d.Load_DanhSachThiSinh_DuThi_DotThi_TheoMon(3501, 1, 1, 11).Rows.Count)
        ' The filter 35012 narrows the subject summary to Chi2 alone.
        Assert.Equal(1, d.TongHop_DanhSachThiSinh_DuThi_DotThi_DiemMonThiTuyenSinh_Dal_SDH(3501, 1, 1, 11, 35012).Rows.Count)
        ' The subject row for round 35011 counts its two candidates.
        Assert.Equal(2, CInt(d.Load_DanhSachToChucThi_DotThi_MonThi_SDH(3501, 1, 1, 11, 35011).Rows(0)("So_thi_sinh")))
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong(3501, 1, 1, r1, 11).Rows.Count)
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoMon(3501, 1, 1, 11, r1).Rows.Count)
        ' Room r1 holds no 35012 candidate. Subject 12 was never organised, so it returns nothing
        ' either.
        Assert.Equal(0, d.Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong_SDH(3501, 1, 1, r1, 11, 35012).Rows.Count)
        Assert.Equal(0, d.Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong_SDH(3501, 1, 1, r1, 12, 0).Rows.Count)
        Assert.Equal(2, d.Load_DanhSachPhongThi_DotThi_TheoMonThi(3501, 1, 1, 11).Rows.Count)
        ' Only room r2 holds a 35012 candidate.
        Assert.Equal(r2, CInt(d.Load_DanhSachPhongThi_DotThi_TheoMonThi_SDH(3501, 1, 1, 11, 35012).Rows(0)("ID_phong_thi")))
        ' The ids come as comma-separated text. Only 35011 has candidates, giving one row that
        ' counts two.
        Dim byMajor = d.Load_DanhSachPhongThi_DotThi_TheoMonThi_NganhDuThi(3501, 1, 1, 11, "7,35011")
        Assert.Equal(2, CInt(byMajor.Rows.Cast(Of DataRow).Single()("So_thi_sinh_du_thi")))
        Assert.Equal(2, d.Load_DanhSachThiSinh_TheoDotThi_SDH(3501, 1, 1, 35011).Rows.Count)
        Assert.Equal(1, d.Load_DanhSachThiSinh_TheoDotThi_TenChuyenNganh_SDH(3501, 1, 1, 35012).Rows.Count)
        ' Gives Chi2 a named major directly in the table, so the name join can be checked.
        fx.Seed("INSERT INTO TS_ChuyenNganh (Ten_chuyen_nganh) VALUES ('Toan 3501'); UPDATE TS_DanhSachThiSinh SET ID_chuyen_nganh = " &
                "(SELECT MAX(ID_chuyen_nganh) FROM TS_ChuyenNganh WHERE Ten_chuyen_nganh = 'Toan 3501') WHERE ID_thi_sinh = " & ids(2) & ";")
        Dim named = d.Load_DanhSachThiSinh_TheoDotThi_TenChuyenNganh(3501, 1, 1)
        ' All three candidates are listed, including the two whose major id has no named row.
        Assert.Equal(3, named.Rows.Count)
        Assert.Equal("Toan 3501", named.Select("Ho_ten = 'Chi2'")(0)("Ten_chuyen_nganh"))
    End Sub

    <Fact>
    Public Sub Scores_are_entered_cleared_and_refused_when_locked()
        Round(3601, True, "An1", "Binh1")
        Subject(3601)
        ' Reads each candidate's entry for subject 11, in list order.
        Dim g = d.Load_DanhSachThiSinh_DuThi_DotThi_TheoMon(3601, 1, 1, 11).Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("ID_thi_TS_Gan_Phong"))).ToArray()
        Assert.Equal(1, d.Update_TS_ToChucThi_GanPhong_DiemThi(g(0), 7.5, False, "ok"))
        ' The component marks 4.0 and 3.5 give a Diem_thi of 7.5, the same total as the direct
        ' mark above.
        Assert.Equal(1, d.Update_TS_ToChucThi_GanPhong_DiemThi_ThanhPhan(g(1), 4.0, 3.5, False, Nothing))
        Dim s = d.TongHop_DanhSachThiSinh_DuThi_DotThi_DiemMonThiTuyenSinh_Dal(3601, 1, 1, 11)
        Assert.Equal(7.5, CDbl(s.Rows(0)("Diem_thi")))
        Assert.Equal("ok", s.Rows(0)("Ghi_chu_thi"))
        Assert.Equal(7.5, CDbl(s.Rows(1)("Diem_thi")))
        ' Clearing the first component leaves Diem_thi NULL while Diem_thi2 keeps 3.5.
        Assert.Equal(1, d.Update_TS_ToChucThi_GanPhong_DiemThi_ThanhPhan(g(1), DBNull.Value, 3.5, False, Nothing))
        Assert.Equal(1, d.Update_TS_ToChucThi_GanPhong_DiemThi(g(0), DBNull.Value, True, Nothing))
        s = d.Load_DanhSachThiSinh_DuThi_DotThi_MonThi(3601, 1, 1, 11)
        Assert.True(IsDBNull(s.Rows(0)("Diem_thi")) AndAlso IsDBNull(s.Rows(1)("Diem_thi")))
        Assert.Equal(3.5, CDbl(s.Rows(1)("Diem_thi2")))
        ' Setting the eighth argument True on the subject makes both kinds of score update below
        ' return 0.
        d.Update_TS_ToChucThi_MonThi(1, 3601, 1, 11, #7/1/2026#, 90, 1, True, "7:30", "7:00")
        Assert.Equal(0, d.Update_TS_ToChucThi_GanPhong_DiemThi(g(0), 9.0, False, Nothing))
        Assert.Equal(0, d.Update_TS_ToChucThi_GanPhong_DiemThi_ThanhPhan(g(1), 5.0, 4.0, False, Nothing))
    End Sub

    <Fact>
    Public Sub Deletes_take_out_one_candidate_or_the_whole_round()
        Dim ids = Round(3701, True, "An1", "Binh1", "Chi1")
        ' A second round in another year checks that the whole-round delete stays within year
        ' 3701.
        Round(3702, True, "Dung1")
        Subject(3701)
        ' Removing one candidate also drops that candidate from the subject list. A second call
        ' returns 0.
        Assert.Equal(1, d.Delete_TS_ToChucThiChiTiet_ID_thi_sinh(1, 3701, 1, ids(1)))
        Assert.Equal(0, d.Delete_TS_ToChucThiChiTiet_ID_thi_sinh(1, 3701, 1, ids(1)))
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi(3701, 1, 1).Rows.Count)
        Assert.Equal(2, d.Load_DanhSachThiSinh_DuThi_DotThi_TheoMon(3701, 1, 1, 11).Rows.Count)
        ' The whole-round delete removes the two candidates still entered.
        Assert.Equal(2, d.Delete_TS_ToChucThiChiTiet(1, 3701, 1))
        Assert.Equal(0, d.Load_DanhSachThiSinh_DuThi_DotThi(3701, 1, 1).Rows.Count)
        Assert.Equal(1, d.Load_DanhSachThiSinh_DuThi_DotThi(3702, 1, 1).Rows.Count)
    End Sub

    <Fact>
    Public Sub Supplementary_lists_and_the_move_into_enrolment()
        Dim ids = Round(3801, False, "An1", "Binh1", "Chi1")
        ' An1 gets two supplementary subjects and Binh1 one, while Chi1 is set to not admitted.
        fx.Seed("INSERT INTO TS_ThiSinh_MonBSKT (ID_thi_sinh, ID_mon) VALUES (" & ids(0) & ", 51), (" & ids(0) & ", 52), (" & ids(1) & ", 52);" &
                " UPDATE TS_DanhSachThiSinh SET Trung_tuyen = 0 WHERE ID_thi_sinh = " & ids(2) & ";")
        ' Lists the two candidates with supplementary subjects, An1 first with two.
        Dim bskt = d.Load_DanhSachThiSinh_TheoDotThi_BSKT(38011)
        Assert.Equal(2, bskt.Rows.Count)
        Assert.Equal(2, CInt(bskt.Rows(0)("So_mon_BSKT")))
        ' Only An1 takes subject 51.
        Assert.Equal("An1", d.DanhSachThiSinh_Hoc_BSKT(38011, 51).Rows.Cast(Of DataRow).Single()("Ho_ten"))
        Assert.Equal(2, d.ChuyenDuLieuTuyenSinhSangNhapHoc(38011).Rows.Count)
        ' Running the move twice returns two rows each time; only admitted candidates are moved.
        Assert.Equal(2, d.ChuyenDuLieuTuyenSinhSangNhapHoc(38011).Rows.Count)
        ' Student records are matched by the year prefix of Ma_ho_so. Two exist after both runs,
        ' not four.
        Dim sv = TELVILIOConnect.Connect.SelectTable("SELECT Ho_ten FROM STU_HoSoSinhVien WHERE Ma_ho_so LIKE '3801%'")
        Assert.Equal(2, sv.Rows.Count)
    End Sub
End Class
