Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess
Imports TELVILIOConnect

''' <summary>
''' Job: keep dormitory rooms (add, change, delete, name check) and list their residents, prices,
''' meter readings and the electricity/water report.
''' </summary>
Public Class PhongHocKyTucXaTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly dal As New PhongHocKyTucXa_DAL()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Adds a room on floor 1 with capacity 4 and returns its new ID; gender defaults to 1.
    ''' </summary>
    Private Function Room(coSo As Integer, nha As Integer, so As String, Optional gioiTinh As Integer = 1) As Integer
        Return dal.Insert_PhongKyTucXa(New PhongKyTucXa With {.ID_co_so = coSo, .ID_nha_ktx = nha, .ID_tang = 1, .So_phong_ktx = so, .Suc_chua = 4, .ID_gioi_tinh = gioiTinh})
    End Function

    <Fact>
    Public Sub Rooms_are_added_changed_name_checked_and_deleted()
        ' Each test uses its own ID_co_so (41 to 44) because all tests in this class share one
        ' fixture database, and the filters below pick out only that test's rooms.
        Dim a = Room(41, 1, "A101"), b = Room(41, 1, "A102")
        Assert.True(a > 0 AndAlso b > a)
        Assert.Equal(2, dal.Load_PhongKyTucXa_List().Select("ID_co_so = 41").Length)
        ' CheckExist_TenPhongKyTucXa takes campus, building, floor and room name; the same name in
        ' building 2 is not found.
        Assert.True(dal.CheckExist_TenPhongKyTucXa(41, 1, 1, "A102"))
        Assert.False(dal.CheckExist_TenPhongKyTucXa(41, 2, 1, "A102"))

        Dim changed As New PhongKyTucXa With {.ID_co_so = 41, .ID_nha_ktx = 1, .ID_tang = 1, .So_phong_ktx = "A202", .Suc_chua = 6}
        ' Update_PhongKyTucXa changes the row given by its second argument; once b is renamed to
        ' A202, the old name no longer exists.
        Assert.Equal(1, dal.Update_PhongKyTucXa(changed, b))
        Assert.False(dal.CheckExist_TenPhongKyTucXa(41, 1, 1, "A102"))
        Assert.True(dal.CheckExist_TenPhongKyTucXa(41, 1, 1, "A202"))

        Assert.Equal(1, dal.Delete_PhongKyTucXa(a))
        ' Deleting the same ID twice gives 1, then 0.
        Assert.Equal(0, dal.Delete_PhongKyTucXa(a))
        Dim left = dal.Load_PhongKyTucXa_List().Select("ID_co_so = 41")
        Assert.Single(left)
        ' The surviving row is b, which carries the updated capacity of 6.
        Assert.Equal(6, CInt(left(0)("Suc_chua")))
    End Sub

    <Fact>
    Public Sub Rooms_are_listed_per_user_building_and_per_gender()
        ' a and b are in building 4201 and c is in 4202; a and c have gender 1, b has gender 0.
        Dim a = Room(42, 4201, "B1", 1), b = Room(42, 4201, "B2", 0), c = Room(42, 4202, "C1", 1)
        ' The link from user 4200 to building 4201 is seeded directly; a user without such a link
        ' gets no rows.
        fx.Seed("INSERT INTO KTX_NguoiDung_NhaKTX (UserID, ID_nha_ktx) VALUES (4200, 4201);")
        Dim mine = dal.Load_PhongHoc_List_User(4200)
        Assert.Equal({a, b}, mine.Select().Select(Function(r) CInt(r("ID_phong_ktx"))))
        Assert.Equal(0, dal.Load_PhongHoc_List_User(4299).Rows.Count)
        ' Load_Phong_KTX(True) returns the gender-1 rooms from every building, here a and c.
        Dim male = dal.Load_Phong_KTX(True).Select("ID_co_so = 42")
        Assert.Equal({a, c}, male.Select(Function(r) CInt(r("ID_phong_ktx"))))
    End Sub

    <Fact>
    Public Sub Residents_are_listed_by_room_and_stay_with_what_they_paid()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('P43A', 'An', 43); " &
                "INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('P43B', 'Binh', 43);")
        ' Ordering by Ma_sv makes sa the ID of P43A and sb the ID of P43B.
        Dim ids = Connect.SelectTable("SELECT ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv LIKE 'P43%' ORDER BY Ma_sv")
        Dim sa = CInt(ids.Rows(0)(0)), sb = CInt(ids.Rows(1)(0))
        Dim d43 = Room(43, 1, "D43")
        Dim ktx As New DanhSachSinhVien_KTX_DataAccess()
        ktx.Insert_DanhSachSinhVien_KTX(d43, sa, "2043-2044", 1)
        ktx.Insert_DanhSachSinhVien_KTX(d43, sb, "2043-2044", 1)
        ' Both students are put on the room's list, but only P43A is moved in with NhapPhong_SV;
        ' the True and False listings below separate the two on that.
        ktx.NhapPhong_SV(sa, "2043-2044", 1, New Date(2043, 9, 1), "")
        Dim bl As New BienLaiThuKhac_DataAccess()
        ' P43A gets receipts of 300 and 200 plus a cancelled one of 999, with Huy_phieu taken from
        ' the sign. The paid total asserted is 500, and P43B, who has no receipts, shows 0 rather
        ' than being left out.
        For Each t In {300, 200, -999}
            bl.BienLaiThuKhac_Insert(New TELVILIOBienLaiThuKhac With {.ID_sv = sa, .Hoc_ky = 1, .Nam_hoc = "2043-2044", .So_tien = Math.Abs(t), .Huy_phieu = t < 0})
        Next

        Dim paid = dal.Load_DanhSachSinhVienKyTucXa_NopTien("2043-2044", 1)
        Assert.Equal(500, CInt(paid.Select("Ma_sv = 'P43A'")(0)("So_tien_da_nop")))
        Assert.Equal(0, CInt(paid.Select("Ma_sv = 'P43B'")(0)("So_tien_da_nop")))

        ' The first filter names the room; the second gives only the campus.
        Dim filter As New PhongKyTucXa With {.ID_co_so = 43, .So_phong_ktx = "D43"}
        Dim inDorm = dal.Load_DanhSachSinhVienKyTucXa_List(filter, "2043-2044", True)
        Assert.Equal("P43A", CStr(inDorm.Select().Single()("Ma_sv")))
        Dim notIn = dal.Load_DanhSachSinhVienKyTucXa_List(New PhongKyTucXa With {.ID_co_so = 43}, "2043-2044", False)
        Assert.Equal("P43B", CStr(notIn.Select().Single()("Ma_sv")))
    End Sub

    <Fact>
    Public Sub Prices_readings_and_the_electricity_water_report_come_from_the_stored_rows()
        Dim a = Room(44, 1, "E1"), b = Room(44, 1, "E2")
        Dim gp As New GiaPhong_DAL()
        ' Each pair is a room ID and its price for month 10: E1 440, E2 450.
        For Each x In {({a, 440}), ({b, 450})}
            gp.Insert_GiaPhong(New GiaPhong With {.ID_phong_ktx = x(0), .Thang = 10, .Gia_phong = x(1)})
        Next
        Assert.Equal({440, 450}, dal.Load_GiaPhong_KTX().Select("So_phong_ktx LIKE 'E*'").Select(Function(r) CInt(r("Gia_phong"))))

        ' Room a: Dec 100/10 (term 1), Jan 130/12, Feb 150/15 (term 2); room b: Jan 50/5 only.
        For Each x In {({a, 12, 1, 100, 10}), ({a, 1, 2, 130, 12}), ({a, 2, 2, 150, 15}), ({b, 1, 2, 50, 5})}
            gp.Insert_SoDienNuoc(New GiaPhong With {.ID_phong_ktx = x(0), .Thang_nhap = x(1), .Ky = x(2), .Nam_hoc = "2044-2045", .Chi_so_dien = x(3), .Chi_so_nuoc = x(4)})
        Next
        ' Readings are chosen by month, term and school year; January of term 2 gives 130 for E1
        ' and 50 for E2.
        Dim jan = dal.Load_SoDienNuoc_KTX(New GiaPhong With {.Thang_nhap = 1, .Ky = 2, .Nam_hoc = "2044-2045"})
        Assert.Equal({130, 50}, jan.Select("So_phong_ktx LIKE 'E*'").Select(Function(r) CInt(r("Chi_so_dien"))))

        Dim rpt = dal.Load_rpt_TienDienNuoc_KTX(2, "2044-2045")
        Dim ra = rpt.Select("So_phong_ktx = 'E1'")(0), rb = rpt.Select("So_phong_ktx = 'E2'")(0)
        ' E1 has two term-2 readings, and its 50 and 5 equal February's 150 and 15 less the term-1
        ' December reading of 100 and 10. E2's single reading gives So_thang 1 and zero usage.
        Assert.Equal({2, 50, 5}, {CInt(ra("So_thang")), CInt(ra("So_dien")), CInt(ra("So_nuoc"))})
        Assert.Equal({1, 0, 0}, {CInt(rb("So_thang")), CInt(rb("So_dien")), CInt(rb("So_nuoc"))})
        ' A school year with no readings yields no rows.
        Assert.Equal(0, dal.Load_rpt_TienDienNuoc_KTX(1, "2045-2046").Rows.Count)
    End Sub
End Class
