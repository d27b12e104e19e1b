Imports System.Data
Imports Xunit
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects
Imports TELVILIOConnect

''' <summary>
''' Job: enrol admitted students at the desk (GoiNhapHoc_New_DAL, and the record load that only
''' GoiNhapHoc_New_DataAccess offers). Each test uses its own intake year and codes.
''' </summary>
Public Class GoiNhapHocTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ' Admitted students come from the admission code (TUYENSINH_DAL).
    Private Shared Function Admit(nam As Integer, ParamArray codes() As String) As Integer()
        ' Adds one admission record per code for intake year `nam`, each registered on 1 July of
        ' that year. The ids come back in the order of `codes`.
        Dim ts As New TUYENSINH_DAL()
        Return codes.Select(Function(c) ts.Insert_HoSo_TuyenSinh(New HoSo With {.Ma_ho_so = c, .Ho_ten = "SV " & c, .Nam_nhap_hoc = nam,
            .ID_he = 1, .Nganh_tuyen_sinh = "CNTT", .Dienthoai_canhan = "090" & c, .Ngay_dang_ky = New Date(nam, 7, 1)})).ToArray()
    End Function

    ' Classes are kept elsewhere (seeded here); rooms by PhongHocKyTucXa_DAL.
    Private Function NewClass(name As String) As Integer
        fx.Seed("INSERT INTO STU_Lop (Ten_lop) VALUES ('" & name & "')")
        ' The highest ID_lop is taken as the class just seeded.
        Return CInt(Connect.SelectTable("SELECT MAX(ID_lop) FROM STU_Lop").Rows(0)(0))
    End Function

    Private Shared Function NewRoom(so As String, sucChua As Integer) As Integer
        ' The capacity set here is what the free-place count of Load_DanhSach_PhongKTX is measured
        ' against.
        Return New PhongHocKyTucXa_DAL().Insert_PhongKyTucXa(New PhongKyTucXa With {.So_phong_ktx = so, .Suc_chua = sucChua})
    End Function

    ' Paper types are kept by GiayTo_DataAccess; the desk reads them through Load_CacLoai_GiayTo.
    Private Function PaperTypes(ParamArray codes() As String) As Integer()
        Dim giayTo As New GiayTo_DataAccess()
        ' Creates the paper types, then checks that the desk's Load_CacLoai_GiayTo returns the
        ' same id for each code.
        Dim ids = codes.Select(Function(c) giayTo.GiayTo_Insert(c, "Paper " & c, True)).ToArray()
        Dim dt As DataTable = New GoiNhapHoc_New_DAL().Load_CacLoai_GiayTo()
        Assert.Equal(ids, codes.Select(Function(c) CInt(dt.Select("Ma_giay_to = '" & c & "'")(0)("ID_giay_to"))).ToArray())
        Return ids
    End Function

    ''' <summary>
    ''' Builds a record marked both registered and entered, with an entry date of 5 September of the
    ''' intake year. SV_ngoai_tinh decides whether Load_DanhSach_NhapHoc_NoiTinh or
    ''' Load_DanhSach_NhapHoc_NgoaiTinh lists the student.
    ''' </summary>
    Private Shared Function Enrol(id As Integer, nam As Integer, lop As String, ngoaiTinh As Boolean) As TELVILIOGoiNhapHoc
        Return New TELVILIOGoiNhapHoc With {.ID_sv = CStr(id), .Dang_ky_hoc = True, .Da_nhap_truong = True, .Ho_ten = "SV " & id,
            .Nganh_tuyen_sinh = "CNTT", .Lop = lop, .Nam_nhap_hoc = nam, .ID_he = 1, .SV_ngoai_tinh = ngoaiTinh,
            .Ngay_nhap_hoc = New Date(nam, 9, 5), .UserID_tiep_nhan = 7, .UserName_tiep_nhan = "desk"}
    End Function

    Private Shared Function Paper(id As Integer, giayTo As Integer) As TELVILIOHoSoNop
        Return New TELVILIOHoSoNop With {.ID_sv = CStr(id), .ID_giay_to = giayTo, .Ban_chinh = True, .Ghi_chu_nop = "ok"}
    End Function

    <Fact>
    Public Sub Dal_enrols_admitted_students_in_class_with_papers_and_dormitory()
        Dim dal As New GoiNhapHoc_New_DAL()
        ' Three students are admitted but only the first two are enrolled, which produces the
        ' 3/2/2 counts checked below.
        Dim ids = Admit(2031, "A1", "A2", "A3")
        Dim lop = NewClass("K31A")
        ' The room holds 4 and A1 is its only occupant, so 3 places stay free.
        Dim phong = NewRoom("P31", 4)
        Dim gt = PaperTypes("GT31a", "GT31b")
        Dim giayTo As New GiayTo_DataAccess()
        For Each g In gt
            ' Both paper types are required for intake 2031, ID_he 1, which is what
            ' Load_GiayTo_InGiayBao lists.
            giayTo.GiayToNamHe_Insert(g, 2031, 1, 0)
        Next
        Dim khoanNop As New KhoanNopGiayBao_DataAccess()
        ' A fee is added for ID_he 1 and for ID_he 2. Only the ID_he 1 fee is counted in the
        ' notice for ID_he 1.
        For Each he In {1, 2}
            khoanNop.Insert_KhoanNopGiayBao(New KhoanNopGiayBao With {.Ten_khoan_nop = "Fee31", .Nam_nhap_hoc = 2031, .Id_he = he})
        Next

        ' A1 is enrolled as not ngoai tinh and A2 as ngoai tinh.
        dal.Update_GoiNhapHoc(Enrol(ids(0), 2031, "K31A", False), 0)
        dal.Update_GoiNhapHoc(Enrol(ids(1), 2031, "K31A", True), 0)
        For Each i In {ids(0), ids(1)}
            Assert.Equal(1, dal.Update_DanhSach_NhapHoc(CStr(i), lop))
            Assert.True(dal.Insert_DanhSach(New TELVILIODanhSach With {.ID_sv = CStr(i), .ID_lop = lop, .Mat_khau = "pw"}) > 0)
            Assert.True(dal.Insert_HoSoNop(Paper(i, gt(0))) > 0)
        Next
        ' Only A1 hands in the second paper, giving A1 two papers.
        Assert.True(dal.Insert_HoSoNop(Paper(ids(0), gt(1))) > 0)
        Dim ktx As New PhongKyTucXa With {.ID_phong_ktx = phong, .Nam_hoc = "2031-2032", .Hoc_ky = 1, .Ngay_nhap_phong = New Date(2031, 9, 6)}
        Assert.True(dal.Insert_DanhSachSinhVienKTX(ktx, ids(0), "SV A1", "K31A") > 0)

        ' The intake list includes A3, who was admitted but never enrolled.
        Assert.Equal(3, dal.Load_DanhSach_NhapHoc(2031).Rows.Count)
        Assert.Equal(ids(0), CInt(dal.Load_DanhSach_NhapHoc_NoiTinh("2031").Rows.Cast(Of DataRow)().Single()("ID_sv")))
        Assert.Equal(ids(1), CInt(dal.Load_DanhSach_NhapHoc_NgoaiTinh("2031").Rows.Cast(Of DataRow)().Single()("ID_sv")))
        ' Both the count by class id and the count by class name and year see the two enrolled
        ' students.
        Assert.Equal(2, CInt(dal.Load_SoSV_Lop(lop).Rows(0)("So_sv")))
        Assert.Equal(2, CInt(dal.Load_SoSV_DaNhapLop("K31A", "2031").Rows(0)("So_sv")))
        Assert.Equal(2, dal.Load_DanhSachSinhVien_Lop_GNH(2031).Rows.Count)
        Assert.Equal(2, dal.Load_GiayToNop_TheoSV(ids(0)).Rows.Count)
        Dim phieu = dal.InPhieu_NhapTruong(CStr(ids(0))).Rows(0)
        Assert.Equal("K31A", phieu("Ten_lop"))
        Assert.Equal(New Date(2031, 9, 5), phieu("Ngay_nhap_hoc"))
        Assert.Equal(2, dal.InPhieu_NhapTruong_HS(CStr(ids(0))).Rows.Count)
        Dim tk = dal.Load_TK_SinhVienDangKy_TheoNganh("2031").Rows(0)
        ' The order is admitted, registered, entered: 3 students were admitted and 2 registered
        ' and entered.
        Assert.Equal({3, 2, 2}, {CInt(tk("So_trung_tuyen")), CInt(tk("So_dang_ky")), CInt(tk("So_nhap_truong"))})
        ' all three registered on 1 July
        Assert.Equal(3, CInt(dal.Load_TK_SinhVienDangKy_TheoNganh("2031", New Date(2031, 7, 1), New Date(2031, 7, 1)).Rows(0)("So_trung_tuyen")))
        ' Every registration fell on 1 July 2031, so a range starting on 2 July returns no row at
        ' all rather than a row of zeros.
        Assert.Equal(0, dal.Load_TK_SinhVienDangKy_TheoNganh("2031", New Date(2031, 7, 2)).Rows.Count)
        Assert.Equal(3, dal.Load_DanhSach_InGiayBao("2031", 1).Rows.Count)
        Assert.Equal(2, dal.Load_GiayTo_InGiayBao("2031", 1).Rows.Count)
        ' One row, because the notice for ID_he 1 excludes the ID_he 2 fee.
        Assert.Equal(1, dal.Load_KhoanNop_InGiayBao("2031", 1).Rows.Count)
        Assert.Equal(3, dal.Load_DanhSach_TuyChonIn_SDT("2031").Rows.Count)
        Dim room = dal.Load_DanhSach_PhongKTX("2031-2032", phong).Rows(0)
        ' Capacity 4 with A1 placed gives 1 student living there and 3 places free.
        Assert.Equal({1, 3}, {CInt(room("So_sv_dang_o")), CInt(room("So_cho_trong"))})
    End Sub

    <Fact>
    Public Sub DataAccess_loads_one_record_as_saved_with_unset_values_as_null()
        Dim da As New GoiNhapHoc_New_DataAccess()
        Dim ids = Admit(2032, "B1", "B2")
        da.Update_GoiNhapHoc(Enrol(ids(0), 2032, "K32B", False), 0)
        ' Lop and UserName_tiep_nhan left Nothing are sent as DEFAULT.
        da.UpdateDangKyHoc(New TELVILIOGoiNhapHoc With {.ID_sv = CStr(ids(1)), .Dang_ky_hoc = True, .UserID_tiep_nhan = 8}, 0)

        ' Ngay_sinh was never set, so it loads as null.
        Dim r = da.STU_HoSoSinhVien_SelectOne(CStr(ids(0))).Rows(0)
        Assert.Equal("K32B", r("Lop"))
        Assert.True(CBool(r("Da_nhap_truong")))
        Assert.Equal(New Date(2032, 9, 5), r("Ngay_nhap_hoc"))
        Assert.True(IsDBNull(r("Ngay_sinh")))
        ' B2 was only marked registered, so it is not entered and has no class.
        Dim r2 = da.STU_HoSoSinhVien_SelectOne(CStr(ids(1))).Rows(0)
        Assert.True(CBool(r2("Dang_ky_hoc")))
        Assert.False(CBool(r2("Da_nhap_truong")))
        Assert.True(IsDBNull(r2("Lop")))
        ' An unknown id gives an empty table, not an exception.
        Assert.Equal(0, da.STU_HoSoSinhVien_SelectOne("999999").Rows.Count)
        ' Registration was on 1 July 2032, so an end date of 30 June leaves no rows.
        Assert.Equal(0, da.Load_TK_SinhVienDangKy_TheoNganh("2032", Den_ngay:=New Date(2032, 6, 30)).Rows.Count)
    End Sub

    <Fact>
    Public Sub Papers_are_recorded_once_updated_and_deleted_by_pair_or_by_student()
        Dim dal As New GoiNhapHoc_New_DAL()
        Dim ids = Admit(2033, "C1", "C2")
        Dim gt = PaperTypes("GT33a", "GT33b")
        Assert.False(dal.CheckExist_HoSoNop(ids(0), gt(0)))
        For Each p In {Paper(ids(0), gt(0)), Paper(ids(0), gt(1)), Paper(ids(1), gt(0))}
            Assert.True(dal.Insert_HoSoNop(p) > 0)
        Next
        Assert.True(dal.CheckExist_HoSoNop(ids(0), gt(0)))
        ' A second copy of the same student and paper is refused with 0.
        Assert.Equal(0, dal.Insert_HoSoNop(Paper(ids(0), gt(0))))

        Dim back = Paper(ids(0), gt(0))
        back.Da_tra = True : back.Ngay_tra = New Date(2033, 10, 1) : back.Ghi_chu_tra = "returned"
        ' Update_HoSoNop finds the row by student and paper, then records the return date and
        ' note.
        Assert.Equal(1, dal.Update_HoSoNop(back))
        Dim row = dal.Load_GiayToNop_TheoSV(ids(0)).Select("ID_giay_to = " & gt(0))(0)
        Assert.True(CBool(row("Da_tra")))
        Assert.Equal(New Date(2033, 10, 1), row("Ngay_tra"))

        Assert.Equal(1, dal.Delete_HoSoNop(ids(0), gt(0)))
        Assert.False(dal.CheckExist_HoSoNop(ids(0), gt(0)))
        Assert.True(dal.CheckExist_HoSoNop(ids(0), gt(1)))
        ' Deleting by student alone removes A's remaining paper. Student C2's paper is kept.
        Assert.Equal(1, dal.Delete_HoSoNop(ids(0)))
        Assert.Equal(0, dal.Load_GiayToNop_TheoSV(ids(0)).Rows.Count)
        Assert.True(dal.CheckExist_HoSoNop(ids(1), gt(0)))
    End Sub

    <Fact>
    Public Sub Class_and_dormitory_places_are_kept_once_and_freed_and_a_deleted_student_leaves_them()
        Dim dal As New GoiNhapHoc_New_DAL()
        Dim ids = Admit(2034, "D1", "D2")
        Dim lop = NewClass("K34A")
        Dim phong = NewRoom("P34", 2)
        For Each i In ids
            Assert.True(dal.Insert_DanhSach(New TELVILIODanhSach With {.ID_sv = CStr(i), .ID_lop = lop}) > 0)
        Next
        ' Adding the same student to the same class again returns 0.
        Assert.Equal(0, dal.Insert_DanhSach(New TELVILIODanhSach With {.ID_sv = CStr(ids(0)), .ID_lop = lop}))
        ' Removing D2 leaves one student in the class.
        Assert.Equal(1, dal.Delete_DanhSach(ids(1), lop))
        Assert.Equal(1, CInt(dal.Load_SoSV_Lop(lop).Rows(0)("So_sv")))

        Dim ktx As New PhongKyTucXa With {.ID_phong_ktx = phong, .Nam_hoc = "2034-2035", .Hoc_ky = 1, .Ngay_nhap_phong = New Date(2034, 9, 6)}
        Dim idDs = dal.Insert_DanhSachSinhVienKTX(ktx, ids(0), "SV D1", "K34A")
        Assert.True(idDs > 0)
        ' A second placement for the same student and year returns 0. One of the room's 2 places
        ' is in use.
        Assert.Equal(0, dal.Insert_DanhSachSinhVienKTX(ktx, ids(0), "SV D1", "K34A"))
        Assert.Equal(1, CInt(dal.Load_DanhSach_PhongKTX("2034-2035", phong).Rows(0)("So_cho_trong")))
        ktx.Ngay_tra_phong = New Date(2035, 1, 15) : ktx.Dang_o_KTX = False : ktx.So_thang_da_o = 4
        ' The update needs both the record id and its student. With D2's id nothing changes, while
        ' with D1's id the record is updated.
        Assert.Equal(0, dal.Update_DanhSachSinhVienKTX(idDs, ids(1), ktx))
        Assert.Equal(1, dal.Update_DanhSachSinhVienKTX(idDs, ids(0), ktx))
        ' With Dang_o_KTX set to False, D1 no longer takes a place, so both places are free again.
        Assert.Equal(2, CInt(dal.Load_DanhSach_PhongKTX("2034-2035", phong).Rows(0)("So_cho_trong")))

        ' Deleting D1 drops it from the intake list. D2 had already left the class, so the class
        ' count falls to 0.
        dal.DeleteSinhVienDangKyHoc(ids(0))
        Assert.Equal(ids(1), CInt(dal.Load_DanhSach_NhapHoc(2034).Rows.Cast(Of DataRow)().Single()("ID_sv")))
        Assert.Equal(0, CInt(dal.Load_SoSV_Lop(lop).Rows(0)("So_sv")))
    End Sub

    <Fact>
    Public Sub A_value_the_procedure_cannot_take_reaches_the_caller_as_an_exception()
        ' The text "abc" cannot be used as a student id. The server's conversion error reaches the
        ' caller as a SqlException.
        Dim ex = Assert.Throws(Of SqlClient.SqlException)(Function() New GoiNhapHoc_New_DAL().Update_DanhSach_NhapHoc("abc", 1))
        Assert.Contains("converting", ex.Message)
    End Sub
End Class
