Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess
Imports TELVILIOConnect

''' <summary>
''' Jobs: place students in the dormitory (approve or cancel a place, assign a room for a term, check
''' in, check out, transfer); keep room prices per month and monthly electricity and water readings.
''' </summary>
Public Class GiaPhongTests
    Implements IClassFixture(Of StandInFixture)
    ''' <summary>
    ''' Used only to seed rows with raw SQL.
    ''' </summary>
    Private ReadOnly fx As StandInFixture
    Private ReadOnly ktx As New DanhSachSinhVien_KTX_DataAccess()
    Private ReadOnly gp As New GiaPhong_DAL()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Inserts one student per code into class `lop`. It then reads each id back by code, so the
    ''' array follows the order of `codes`.
    ''' </summary>
    Private Function Students(lop As Integer, ParamArray codes() As String) As Integer()
        For Each c In codes
            fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('" & c & "', '" & c & "', " & lop & ");")
        Next
        Return codes.Select(Function(c) CInt(Connect.SelectTable("SELECT ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv = '" & c & "'").Rows(0)(0))).ToArray()
    End Function

    Private Function Room(so As String) As Integer
        ' Every room is created in facility 51, and its new id is returned.
        Return New PhongHocKyTucXa_DAL().Insert_PhongKyTucXa(New PhongKyTucXa With {.ID_co_so = 51, .So_phong_ktx = so})
    End Function

    Private Shared Function Codes(dt As DataTable) As String()
        ' Returns Ma_sv values in the order the table holds them, which the tests compare as exact
        ' sequences.
        Return dt.Select().Select(Function(r) CStr(r("Ma_sv"))).ToArray()
    End Function

    <Fact>
    Public Sub Places_are_approved_and_cancelled()
        Dim sv = Students(5101, "G51A", "G51B")
        Students(5102, "G51C")
        ' Approving the same student twice returns 1 and then 0, so a repeat approval changes
        ' nothing.
        Assert.Equal(1, ktx.Xet_O_ktx(sv(0)))
        Assert.Equal(0, ktx.Xet_O_ktx(sv(0)))
        Assert.Equal(1, ktx.Xet_O_ktx(sv(1)))
        ' The list covers every student of the given classes, approved or not. The third student
        ' was never approved, so Xet_duyet comes back as 0 for them.
        Dim all = ktx.Load_DSSV_KTX("5101,5102")
        Assert.Equal({"G51A", "G51B", "G51C"}, Codes(all))
        Assert.Equal({1, 1, 0}, all.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Xet_duyet"))))

        ' Cancelling twice returns 1 and then 0. After that, only G51B is still approved, and
        ' class 5102 has no approved student.
        Assert.Equal(1, ktx.Huy_O_ktx(sv(0)))
        Assert.Equal(0, ktx.Huy_O_ktx(sv(0)))
        Assert.Equal({"G51B"}, Codes(ktx.Load_DSSV_DuocXetDuyet("5101,5102")))
        Assert.Empty(Codes(ktx.Load_DSSV_DuocXetDuyet("5102")))
    End Sub

    <Fact>
    Public Sub Students_are_placed_checked_in_out_and_transferred()
        Dim sv = Students(5201, "G52A", "G52B")
        Dim r1 = Room("G52-1"), r2 = Room("G52-2")
        ' Arguments are room, student, school year and term. A second placement of the same
        ' student in the same year and term is refused with 0, even in another room. Term 2 is
        ' accepted.
        Assert.True(ktx.Insert_DanhSachSinhVien_KTX(r1, sv(0), "2052-2053", 1) > 0)
        Assert.True(ktx.Insert_DanhSachSinhVien_KTX(r1, sv(1), "2052-2053", 1) > 0)
        Assert.Equal(0, ktx.Insert_DanhSachSinhVien_KTX(r2, sv(0), "2052-2053", 1))
        Assert.True(ktx.Insert_DanhSachSinhVien_KTX(r2, sv(0), "2052-2053", 2) > 0)

        ' Check-out before any check-in returns 0.
        Assert.Equal(0, ktx.TraPhong_SV(sv(0), "2052-2053", 1, New Date(2052, 12, 1), "x"))
        ' Check-in is cancelled and then redone with a new date and note. Check-out follows.
        ' Cancelling the check-in after check-out returns 0, while cancelling the check-out
        ' returns 1.
        Assert.Equal(1, ktx.NhapPhong_SV(sv(0), "2052-2053", 1, New Date(2052, 9, 1), "vao"))
        Assert.Equal(1, ktx.HuyNhapPhong_SV(sv(0), "2052-2053", 1))
        Assert.Equal(1, ktx.NhapPhong_SV(sv(0), "2052-2053", 1, New Date(2052, 9, 2), "vao lai"))
        Assert.Equal(1, ktx.TraPhong_SV(sv(0), "2052-2053", 1, New Date(2052, 12, 20), "ra"))
        Assert.Equal(0, ktx.HuyNhapPhong_SV(sv(0), "2052-2053", 1))
        Assert.Equal(1, ktx.HuyTraPhong_SV(sv(0), "2052-2053", 1))

        ' Arguments are student, year, term, from-room and to-room. G52B is in r1, so a move that
        ' names r2 as its source changes nothing.
        Assert.Equal(0, ktx.ChuyenPhong_SV(sv(1), "2052-2053", 1, r2, r1))
        Assert.Equal(1, ktx.ChuyenPhong_SV(sv(1), "2052-2053", 1, r1, r2))

        ' G52A keeps r1 with the second check-in date and note, and counts as living there because
        ' the check-out was cancelled. G52B was moved to r2 but never checked in.
        Dim dt = ktx.Load_DanhSachSinhVien_KTX("2052-2053", 1)
        Assert.Equal(2, dt.Rows.Count)
        Dim a = dt.Select("Ma_sv = 'G52A'")(0), b = dt.Select("Ma_sv = 'G52B'")(0)
        Assert.Equal({r1, r2}, {CInt(a("ID_phong_ktx")), CInt(b("ID_phong_ktx"))})
        Assert.Equal(New Date(2052, 9, 2), CDate(a("Ngay_nhap_phong")))
        Assert.Equal("vao lai", CStr(a("Ghi_chu_nhap_phong")))
        Assert.True(CBool(a("Dang_o_KTX")))
        Assert.False(CBool(b("Dang_o_KTX")))
    End Sub

    <Fact>
    Public Sub Room_prices_are_kept_per_month()
        Dim r1 = Room("G53-1"), r2 = Room("G53-2"), r3 = Room("G53-3")
        Dim p1 = gp.Insert_GiaPhong(New GiaPhong With {.ID_phong_ktx = r1, .Thang = 3, .Gia_phong = 500})
        Dim p2 = gp.Insert_GiaPhong(New GiaPhong With {.ID_phong_ktx = r2, .Thang = 3, .Gia_phong = 600})
        ' Insert_GiaPhong returns increasing ids for new prices.
        Assert.True(p1 > 0 AndAlso p2 > p1)
        ' A second price for the same room and month returns 0.
        Assert.Equal(0, gp.Insert_GiaPhong(New GiaPhong With {.ID_phong_ktx = r1, .Thang = 3, .Gia_phong = 1}))
        ' Update_GiaPhong takes the price and the room id as separate arguments.
        Assert.Equal(1, gp.Update_GiaPhong(New GiaPhong With {.ID_Gia = p2, .ID_phong_ktx = r2, .Thang = 3, .Gia_phong = 650}, r2))
        Assert.Equal(1, gp.Delete_GiaPhong(p1))
        Assert.Equal(0, gp.Delete_GiaPhong(p1))

        ' The list takes a month and a school year. Rooms with no price for that month still
        ' appear, with nulls. For March, r1 (price deleted) and r3 (never priced) come back null,
        ' r2 shows its updated 650, and r2 has no April price.
        Dim march = gp.sp_GiaPhong_List(3, "2053-2054")
        Dim byRoom = Function(r As Integer) march.Select("ID_phong_ktx = " & r)(0)
        Assert.True(IsDBNull(byRoom(r1)("ID_Gia")))
        Assert.Equal(650, CInt(byRoom(r2)("Gia_phong")))
        Assert.True(IsDBNull(byRoom(r3)("Gia_phong")))
        Assert.True(IsDBNull(gp.sp_GiaPhong_List(4, "2053-2054").Select("ID_phong_ktx = " & r2)(0)("ID_Gia")))
    End Sub

    <Fact>
    Public Sub Monthly_readings_are_added_and_changed()
        Dim r1 = Room("G54-1"), r2 = Room("G54-2")
        ' Each reading is for month 10, term 1 of 2054-2055; only the room and the electricity
        ' figure vary.
        Dim reading = Function(room As Integer, dien As Integer) New GiaPhong With {.ID_phong_ktx = room, .Thang_nhap = 10, .Ky = 1, .Nam_hoc = "2054-2055", .Chi_so_dien = dien}
        Dim d1 = gp.Insert_SoDienNuoc(reading(r1, 100))
        Dim d2 = gp.Insert_SoDienNuoc(reading(r2, 200))
        Assert.True(d1 > 0 AndAlso d2 > d1)
        ' A second reading for the same room and period returns 0.
        Assert.Equal(0, gp.Insert_SoDienNuoc(reading(r1, 999)))
        Dim changed = reading(r1, 120)
        changed.ID_DienNuoc = d1
        Assert.Equal(1, gp.Update_SoDienNuoc(changed))
        ' An id 1000 past the newest reading matches no row, so the update returns 0.
        changed.ID_DienNuoc = d2 + 1000
        Assert.Equal(0, gp.Update_SoDienNuoc(changed))

        Dim dt = New PhongHocKyTucXa_DAL().Load_SoDienNuoc_KTX(New GiaPhong With {.Thang_nhap = 10, .Ky = 1, .Nam_hoc = "2054-2055"})
        ' Rows are narrowed to this test's two rooms. r1 shows 120 after the update and r2 keeps
        ' 200.
        Dim mine = dt.Select("ID_phong_ktx IN (" & r1 & ", " & r2 & ")")
        Assert.Equal({120, 200}, mine.Select(Function(r) CInt(r("Chi_so_dien"))))
    End Sub

    <Fact>
    Public Sub Classroom_name_check_counts_rooms_on_the_same_floor()
        fx.Seed("INSERT INTO PLAN_PhongHoc (ID_co_so, ID_nha, ID_tang, So_phong) VALUES (55, 1, 2, 'H201');")
        ' Arguments are facility, building, floor and room number. The same room number on floor 3
        ' finds no match.
        Assert.True(gp.CheckExist_TenPhongHoc(55, 1, 2, "H201"))
        Assert.False(gp.CheckExist_TenPhongHoc(55, 1, 3, "H201"))
    End Sub
End Class
