Imports Xunit
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects

' Job: record conduct violations (also from Excel) and read conduct grades.
Public Class XuLyViPhamTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly vp As New XuLyViPham_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Each record falls in the same test year; ma is a student code, which getID_sv turns into an
    ''' id, so the student must be seeded first.
    ''' </summary>
    Private Function Vp1(ma$, ky%, khung%, diem#) As XuLyViPham
        Return New XuLyViPham With {.ID_sv = vp.getID_sv(ma), .ID_khung_rl = khung, .Hoc_ky = ky, .Nam_hoc = "2041", .Diem = diem, .Ngay_phat_hien = #3/1/2041#}
    End Function

    <Fact>
    Public Sub Violations_are_recorded_changed_listed_and_deleted()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, ID_lop) VALUES (N'V1', 41), (N'V2', 41), (N'V3', 42);")
        For Each o In {Vp1("V1", 1, 1, 5), Vp1("V1", 1, 2, 10), Vp1("V3", 2, 1, 4)}
            vp.ThemMoi_XuLyViPham(o)
        Next
        Dim v2 = Vp1("V2", 1, 1, 3)
        v2.ID_xu_ly = vp.ThemMoi_XuLyViPham(v2)
        ' Term 1 holds V1's two records and V2's one, while V3's record is in term 2.
        Assert.Equal(3, vp.HienThi_XuLyViPham_DanhSach(1, "2041").Rows.Count)
        Assert.Equal(2, vp.HienThi_XuLyViPham_SinhVien(1, "2041", vp.getID_sv("V1")).Rows.Count)
        ' Hoc_ky<3 counts only terms 1 and 2, which are this test's four records, and leaves out
        ' the terms 3 to 5 that the other tests use.
        Assert.Equal(4, vp.HienThi_XuLyViPham().Select("Hoc_ky<3").Length)
        Dim th = vp.TongHop_XuLyViPham(1, "2041", "41,42").Rows
        ' Two students have term-1 records in classes 41 and 42, and the first row's total is V1's
        ' 5 + 10 = 15.
        Assert.Equal("2 15", th.Count & " " & th(0)("Tong_diem_vi_pham"))
        v2.Diem = 6
        Assert.Equal(1, vp.CapNhat_XuLyViPham(v2))
        ' Rows(2) is V2's record, listed after V1's two in class 41, and it now holds 6 points.
        Assert.Equal(6.0, CDbl(vp.HienThi_XuLyViPhamLop("41").Rows(2)("Diem")))
        ' The first delete removes one row; the second finds nothing and gives 0.
        Assert.Equal("1 0", vp.Xoa_XuLyViPham(v2.ID_xu_ly) & " " & vp.Xoa_XuLyViPham(v2.ID_xu_ly))
    End Sub

    <Fact>
    Public Sub Conduct_grades_follow_the_points_taken_off()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, ID_lop) VALUES (N'G1', 43), (N'G2', 43);")
        vp.ThemMoi_XuLyViPham(Vp1("G1", 4, 1, 15)) : vp.ThemMoi_XuLyViPham(Vp1("G1", 5, 1, 30))
        Dim g1 = vp.getID_sv("G1")
        ' G1 loses 15 points in term 4 and 15 + 30 = 45 over all terms, while g1 + 1, the next id,
        ' has no records; the three grades follow from these totals.
        Assert.Equal("Tốt/Trung bình/Xuất sắc", vp.HienThi_TongDiemViPham_SinhVien(g1, 4, "2041") & "/" & vp.HienThi_TongDiemViPham_SinhVien(g1) & "/" & vp.HienThi_TongDiemViPham_SinhVien(g1 + 1))
        ' Each value is 100 minus the points taken off: 85 for G1's term 4, 70 for G1's term 5 and
        ' 100 for G2.
        Assert.Equal("85 70 100", String.Join(" ", vp.HienThi_ESSSVRenLuyenLop("43").Select().Select(Function(r) r("Diem_ren_luyen"))))
        Call New KhungDiemRenLuyen_DataAccess().ThemMoi_KhungDiemRenLuyen(New KhungDiemRenLuyen With {.Noi_dung_rl = "Vang", .ID_loai_rl = 9})
        Assert.Equal("Vang", vp.HienThi_TELVILIODiemLoaiRenLuyen(9).Rows(0)("Noi_dung_rl"))
    End Sub

    <Fact>
    Public Sub Excel_rows_and_checks_match_student_term_and_item()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, ID_lop) VALUES (N'E1', 44);")
        Dim o = Vp1("E1", 3, 7, 2)
        Assert.False(vp.CheckExist_XuLyViPhamExcel(o))
        Dim id = vp.ThemMoi_XuLyViPham(o)
        ' Once the record is stored, both checks find the same student, term, year and item.
        Assert.True(vp.CheckExist_XuLyViPhamExcel(o) And vp.CheckExist_XuLyViPham(o))
        o.ID_xu_ly = id ' the record itself is no duplicate
        Assert.False(vp.CheckExist_XuLyViPham(o))
        o.Diem = 9
        Assert.Equal(1, vp.CapNhat_XuLyViPhamExcel(o))
        Assert.Equal(9.0, CDbl(vp.HienThi_XuLyViPhamLop("44").Rows(0)("Diem")))
        Assert.Equal(1, vp.Xoa_XuLyViPhamExcel(o))
        ' a record names a student
        Assert.Throws(Of SqlClient.SqlException)(Function() vp.ThemMoi_XuLyViPham(New XuLyViPham With {.Ngay_phat_hien = Now}))
    End Sub
End Class
