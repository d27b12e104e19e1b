Imports Xunit
Imports TELVILIO.DataAccess

' Job: report a term's enrolment-fee receipts; list new students who have not paid.
Public Class TongHopKhoanThuNhapTruongTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Enrolment_receipts_are_summed_and_unpaid_students_listed()
        ' no call of the project writes receipts; N3's is not for enrolment
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Nam_nhap_hoc) VALUES (N'N1', 60), (N'N2', 60), (N'N3', 60), (N'N4', 59);" &
            "INSERT INTO ACC_ThuChi (Ten_thu_chi) VALUES (N'Hoc phi'), (N'Bao hiem');" &
            "INSERT INTO ACC_BienLaiThu (ID_sv, Hoc_ky, Nam_hoc, So_phieu, Nhap_hoc) SELECT ID_sv, 1, N'60', Ma_sv, CASE WHEN Ma_sv < N'N3' THEN 1 ELSE 0 END FROM STU_HoSoSinhVien;" &
            "INSERT INTO ACC_BienLaiThuChiTiet (ID_bien_lai, ID_thu_chi, So_tien) SELECT ID_bien_lai, ID_thu_chi, 100 * ID_thu_chi FROM ACC_BienLaiThu, ACC_ThuChi WHERE So_phieu <> N'N2' OR ID_thu_chi = 1;")
        ' N1 and N2 hold enrolment receipts; N3 and N4 hold receipts that are not for enrolment.
        ' Every receipt lists both items at 100 × ID_thu_chi except N2's, which has only the first
        ' item. The assertions read Hoc phi as 100 and Bao hiem as 200.
        Dim th As New TongHopKhoanThuNhapTruong_DataAccess()
        Dim r = th.TongHop_TungKhoanThu_NhapHoc(1, "60", 1).Rows
        Assert.Equal("2 100", r.Count & " " & CDbl(r(1)("So_tien")))
        Assert.Equal(1, th.TongHop_TungKhoanThu_NhapHoc(1, "60", 2).Rows.Count)
        r = th.Load_BienLaiThu_DanhSachSV(1, "60").Rows
        ' The per-student list covers enrolment receipts only: two students, with N1's 100 + 200 =
        ' 300 first.
        Assert.Equal("2 300", r.Count & " " & CDbl(r(0)("Tong_tien")))
        r = th.Load_BienLaiThu_DanhSach_KhoanThu(1, "60").Rows
        ' Per item, Hoc phi was paid by N1 and N2, giving 2 × 100 = 200.
        Assert.Equal("2 Hoc phi 2 200", r.Count & " " & r(0)("Ten_thu_chi") & " " & r(0)("So_sinh_vien") & " " & CDbl(r(0)("Tong_tien")))
        ' One row per student and item: two for N1 and one for N2.
        Assert.Equal(3, th.Load_BienLaiThu_DanhSach_KhoanThuTheoSV(1, "60").Rows.Count)
        r = th.DanhSachChuaDongLePhi_NhapHoc(60).Rows
        ' Among intake 60, only N3 lacks an enrolment receipt; N4 is intake 59.
        Assert.Equal("1 N3", r.Count & " " & r(0)("Ma_sv"))
    End Sub
End Class
