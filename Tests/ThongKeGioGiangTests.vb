Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: report a school year's teaching and council workload (September to August) per staff member.
''' </summary>
Public Class ThongKeGioGiangTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New ThongKeGioGiang_HoiDong_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Resolves a staff code to ID_cb, or to 0 when no staff row has that code; the empty code
    ''' gives 0.
    ''' </summary>
    Private Shared Function Cb(ma As String) As TELVILIOCanBo
        Dim t = TELVILIOConnect.Connect.SelectTable("SELECT ID_cb FROM PLAN_CanBo WHERE Ma_cb = '" & ma & "'")
        Return New TELVILIOCanBo With {.ID_cb = If(t.Rows.Count = 0, 0, CInt(t.Rows(0)(0)))}
    End Function

    ' A report as text: one "Ma_cb Ho_ten counts..." per row, rows joined by "; ".
    Private Shared Function Text(dt As DataTable) As String
        ' Joins every column of each row, so the expected strings depend on the report's column
        ' order.
        Return String.Join("; ", dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
    End Function

    <Fact>
    Public Sub Counts_each_staff_members_duties_of_the_asked_year_only()
        fx.Seed("INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('K01', 'Kim'), ('K02', 'Long');")
        Dim dt As New DeTai_DataAccess()
        ' Both topics have K01 as first supervisor. The 2041 topic's second supervisor is Cb(""),
        ' ID 0, which matches no staff row, and the 2041-2042 thesis report lists K01 alone.
        For Each t In {(2040, "K02"), (2041, "")}
            dt.Insert_DeTai(New TELVILIODeTai With {.ID_sv = New TELVILIODanhSachSinhVien With {.ID_sv = "1"}, .ID_cb_1 = Cb("K01"),
                .ID_cb_2 = Cb(t.Item2), .Ten_de_tai = "T", .Nam = t.Item1, .Dot = 1})
        Next
        For Each h In {(#2040-09-01#, "K01"), (#2041-09-01#, "K02")}
            ' Both councils carry Nam_hd 2040, while their Ngay_lap dates fall in different school
            ' years.
            Dim id = dt.Insert_HoiDong(New TELVILIODeTai With {.So_qd = "Q", .Ngay_lap = h.Item1, .Ten_hd = "H", .Nam_hd = 2040})
            dt.Insert_HoiDongChiTiet(New TELVILIODeTai With {.ID_hd = id, .Cb_hd = Cb(h.Item2), .ID_chuc_danh_hd = 1})
        Next
        Dim pb As New DanhSachHoiDongPhanBien_DataAccess()
        Dim p = pb.DanhSachHoiDongPhanBien_Insert(New TELVILIODanhSachHoiDongPhanBien With {.Ngay_qd = #2041-04-01#, .Ngay_bao_ve = #2041-05-02#, .Lan = 1})
        pb.DanhSachHoiDongPhanBienChiTiet_Insert(New TELVILIODanhSachHoiDongPhanBien With {.ID_hoi_dong = p, .Ma_cb = "K02", .Danh_gia = 8})
        Dim td As New HoiDongThayDoiTenDeTai_DataAccess()
        Dim d = td.HoiDongThayDoiTenDeTai_Insert(New TELVILIOHoiDongThayDoiTenDeTai With {.So_qd = "D", .Ngay_qd = #2041-03-01#})
        td.HoiDongThayDoiTenDeTaiChiTiet_Insert(New TELVILIOHoiDongThayDoiTenDeTai With {.ID_hoi_dong = d, .Ma_cb = "K01"})
        Dim tr As New DanhSachHoiThaoCapTruong_DataAccess()
        ' 16:00 on 31 August falls on the last day of the September-to-August year 2040-2041.
        Dim s = tr.DanhSachHoiThaoCapTruong_Insert(New TELVILIODanhSachHoiThaoCapTruong With {.Ten_hoi_thao = "S", .Thoi_gian = #2041-08-31 16:00:00#})
        tr.DanhSachHoiThaoCapTruongChiTiet_Insert(New TELVILIODanhSachHoiThaoCapTruong With {.ID_hoi_thao = s, .Ma_cb = "K01"})
        ' IsVang_mat marks K02 as absent, and the 2040-2041 seminar report lists K01 alone.
        tr.DanhSachHoiThaoCapTruongChiTiet_Insert(New TELVILIODanhSachHoiThaoCapTruong With {.ID_hoi_thao = s, .Ma_cb = "K02", .IsVang_mat = True})
        Dim kh As New DanhSachHoiThaoCapKhoa_DataAccess()
        s = kh.DanhSachHoiThaoCapKhoa_Insert(New TELVILIODanhSachHoiThaoCapKhoa With {.Ten_hoi_thao = "S", .Noi_dung = "N", .Thoi_gian = #2042-02-01#})
        kh.DanhSachHoiThaoCapKhoaChiTiet_Insert(New TELVILIODanhSachHoiThaoCapKhoa With {.ID_hoi_thao = s, .Ma_cb = "K02"})
        Dim bv As New BaoVeDeCuong_HoiDong_DataAccess()
        bv.BaoVeDeCuong_HoiDong_Insert(New TELVILIOBaoVeDeCuong_HoiDong With {.Ngay_quyet_dinh = #2040-12-01#, .Ma_cb1 = "K01", .Ma_cb2 = "K02", .Ma_cb3 = ""})
        bv.BaoVeDeCuong_HoiDongKin_Insert(New TELVILIOBaoVeDeCuong_HoiDong With {.Ngay_quyet_dinh = #2042-01-10#, .Ma_cb4 = "K02"})

        ' Each row is Ma_cb and Ho_ten followed by counts. In every report here except the
        ' two-count thesis one, the last count is the sum of the others, for example 1 + 3 + 1 = 5
        ' for K01 in 2040-2041.
        Assert.Equal("K01 Kim 1 3 1 5; K02 Long 1 2 0 3", Text(da.ThongKe_NhiemVuGiangDay("2040-2041")))
        Assert.Equal("K01 Kim 1 0 0 1; K02 Long 0 2 1 3", Text(da.ThongKe_NhiemVuGiangDay("2041-2042")))
        Assert.Equal("K01 Kim 1 0; K02 Long 1 1", Text(da.ThongKe_HuongDan_NhanXetLuanVan("2040-2041")))
        ' A staff member with nothing to count in the year gets no row rather than a row of zeros.
        Assert.Equal("K01 Kim 1 0", Text(da.ThongKe_HuongDan_NhanXetLuanVan("2041-2042")))
        Assert.Equal("K01 Kim 1 0 1; K02 Long 1 0 1", Text(da.ThongKe_HuongDan_NhanXetLuanAn("2040-2041")))
        Assert.Equal("K02 Long 0 1 1", Text(da.ThongKe_HuongDan_NhanXetLuanAn("2041-2042")))
        Assert.Equal("K01 Kim 1 1 2", Text(da.ThongKe_ChamChuyenDe("2040-2041")))
        Assert.Equal("K02 Long 1 0 1", Text(da.ThongKe_ChamChuyenDe("2041-2042")))
        Assert.Equal("K01 Kim 1 0 1", Text(da.ThongKe_HoiThao("2040-2041")))
        Assert.Equal("K02 Long 0 1 1", Text(da.ThongKe_HoiThao("2041-2042")))
        ' A school year with no duties at all gives an empty table.
        Assert.Equal(0, da.ThongKe_HoiThao("2039-2040").Rows.Count)
    End Sub
End Class
