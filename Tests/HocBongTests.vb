Imports Xunit
Imports TELVILIO.DataAccess

' Job: load classes' students, grades and conduct scores for scholarships; save reward amounts.
Public Class HocBongTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly hb As New HocBong()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Students_grades_and_conduct_scores_load_for_classes()
        ' Seeds three classes with one student each, whose Ma_sv is the class name. A is (he 1,
        ' khoa 5, 50, chuyen nganh 5), B is (1, 5, 50, 6) and C is (2, 6, 50, 5). Student A gets
        ' grades in M1 and M2, while B and C get only M2, for four grade rows.
        fx.Seed("INSERT INTO STU_Lop (Ten_lop, ID_he, ID_khoa, Khoa_hoc, ID_chuyen_nganh) VALUES (N'A', 1, 5, 50, 5), (N'B', 1, 5, 50, 6), (N'C', 2, 6, 50, 5);" &
            "INSERT INTO STU_HoSoSinhVien (Ma_sv, ID_lop) SELECT Ten_lop, ID_lop FROM STU_Lop;" &
            "INSERT INTO MARK_MonHoc (Ky_hieu) VALUES (N'M1'), (N'M2');" &
            "INSERT INTO MARK_Diem (ID_sv, ID_mon, Hoc_ky, Nam_hoc) SELECT ID_sv, ID_mon, 1, N'2050-2051' FROM STU_HoSoSinhVien, MARK_MonHoc WHERE Ma_sv = N'A' OR Ky_hieu = N'M2';")
        ' Arguments are he, khoa, khoa hoc, chuyen nganh and class, with 0 for filters not
        ' applied. He 1 and khoa 5 match A and B.
        Dim sv = hb.LoadDanhSachSinhVien(1, 5, 0, 0, 0).Rows
        Assert.Equal(2, sv.Count)
        ' Khoa hoc 50 and chuyen nganh 5 match A and C.
        Assert.Equal(2, hb.LoadDanhSachSinhVien(0, 0, 50, 5, 0).Rows.Count)
        Assert.Equal(1, hb.LoadDanhSachSinhVien(0, 0, 0, 0, sv(1)("ID_lop")).Rows.Count)
        ' The class filter is a comma-separated string of the ids of A and B.
        Dim lops = sv(0)("ID_lop") & "," & sv(1)("ID_lop")
        ' A's M1 and M2 give two subjects. For B alone, only M2 appears.
        Assert.Equal(2, hb.LoadDanhSachMonHoc(1, "2050-2051", lops).Rows.Count)
        Assert.Equal("M2", hb.LoadDanhSachMonHoc(1, "2050-2051", sv(1)("ID_lop")).Rows(0)("Ky_hieu"))
        ' Three grade rows: two for A and one for B. C's row falls outside the filter.
        Assert.Equal(3, hb.LoadDiemHT(1, 2050, lops).Rows.Count)
        Call New XuLyViPham_DataAccess().ThemMoi_XuLyViPham(New Objects.XuLyViPham With {.ID_sv = sv(0)("ID_sv"), .Hoc_ky = 1, .Nam_hoc = "2050-2051", .Diem = 12, .Ngay_phat_hien = Now})
        Dim rl = hb.LoadDiemRL(1, 2050, lops).Rows
        ' A's 88 is 100 less the 12 points recorded against A, and B, with no record, stays at
        ' 100.
        Assert.Equal("88 100", rl(0)("Diem_ren_luyen") & " " & rl(1)("Diem_ren_luyen"))
    End Sub

    <Fact>
    Public Sub Reward_amounts_are_added_then_updated_by_key()
        Dim a = hb.ThemMoi_DinhMucTien_TheoXLHT(1, 5, 2, 1000)
        ' The same key (1, 5, 2) returns the existing id and replaces 1000 with 1200. A new key
        ' returns a new, larger id.
        Assert.Equal(a, hb.ThemMoi_DinhMucTien_TheoXLHT(1, 5, 2, 1200))
        Assert.True(hb.ThemMoi_DinhMucTien_TheoXLHT(1, 5, 3, 800) > a)
        Dim k = hb.ThemMoi_CapNhat_DinhMucTien_TheoKhoa(1, 0, "2050-2051", 1, 5, 500)
        ' The same six arguments, apart from the amount, return the same id. Changing the fifth
        ' argument to 2 creates a new row.
        Assert.Equal(k, hb.ThemMoi_CapNhat_DinhMucTien_TheoKhoa(1, 0, "2050-2051", 1, 5, 600))
        Assert.True(hb.ThemMoi_CapNhat_DinhMucTien_TheoKhoa(1, 0, "2050-2051", 2, 5, 600) > k)
        Dim t = TELVILIOConnect.Connect.SelectTable("SELECT So_tien FROM STU_HocBong_DinhMuc UNION ALL SELECT So_tien FROM STU_DM_TienThuong_Khoa")
        ' The two tables end as 1200, 800 and 600, 600, which shows each repeat updated its row
        ' instead of adding one.
        Assert.Equal("1200 800 600 600", String.Join(" ", t.Select().Select(Function(r) CDbl(r(0)))))
    End Sub
End Class
