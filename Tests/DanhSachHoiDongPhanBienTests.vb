Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

Public Class DanhSachHoiDongPhanBienTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New DanhSachHoiDongPhanBien_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Builds a council with fixed dates, place and file. Callers vary only the topic, the round
    ''' (Lan) and the decision number.
    ''' </summary>
    Private Function Council(idDeTai As Integer, lan As Integer, soQd As String) As TELVILIODanhSachHoiDongPhanBien
        Return New TELVILIODanhSachHoiDongPhanBien With {.So_qd = soQd, .Ngay_qd = #2033-04-01#, .Lan = lan,
            .ID_de_tai = idDeTai, .Ngay_bao_ve = #2033-05-02#, .Dia_diem = "P1", .File_dinh_kem = "qd.pdf"}
    End Function

    ''' <summary>
    ''' Creates a topic for the seeded student code through DeTai_DataAccess and returns its id.
    ''' This throws if the student row is missing.
    ''' </summary>
    Private Function NewTopic(sv As String) As Integer
        Dim idSv = TELVILIOConnect.Connect.SelectTable("SELECT ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv = '" & sv & "'").Rows(0)(0)
        Return New DeTai_DataAccess().Insert_DeTai(New TELVILIODeTai With {.ID_sv = New TELVILIODanhSachSinhVien With {.ID_sv = CStr(idSv)},
            .ID_cb_1 = New TELVILIOCanBo, .ID_cb_2 = New TELVILIOCanBo, .Ten_de_tai = "T" & sv, .Nam = 2033, .Dot = 1})
    End Function

    <Fact>
    Public Sub Keeps_review_councils_and_lists_them_by_round_and_class()
        ' Puts the two students in classes 71 and 72, so the class filter can tell them apart.
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV401', 'Khoa', 71), ('SV402', 'Lan', 72);")
        Dim t1 = NewTopic("SV401"), t2 = NewTopic("SV402")
        ' Topic t1 gets councils in rounds 1 and 2, and t2 gets one only in round 1.
        Dim h1 = da.DanhSachHoiDongPhanBien_Insert(Council(t1, 1, "PB1"))
        Dim h2 = da.DanhSachHoiDongPhanBien_Insert(Council(t2, 1, "PB2"))
        Dim h3 = da.DanhSachHoiDongPhanBien_Insert(Council(t1, 2, "PB3"))
        ' Round 1 with class list "71" matches only t1's first council. The list "71,72" adds t2's
        ' council, for two rows.
        Dim dt = da.DanhSachHoiDongPhanBien_LoadByID_lops(1, "71")
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal("PB1", dt.Rows(0)("So_qd"))
        Assert.Equal(2, da.DanhSachHoiDongPhanBien_LoadByID_lops(1, "71,72").Rows.Count)
        ' Update is keyed by ID_hoi_dong, so the existing id is set on a freshly built object.
        Dim upd = Council(t1, 2, "PB3b") : upd.ID_hoi_dong = h3
        Assert.Equal(1, da.DanhSachHoiDongPhanBien_Update(upd))
        dt = da.DanhSachHoiDongPhanBien_Load(h3)
        Assert.Equal("PB3b", dt.Rows(0)("So_qd"))
        ' The loaded row reaches the student's code through the council's topic.
        Assert.Equal("SV401", dt.Rows(0)("Ma_sv"))
        Assert.Equal(#2033-05-02#, CDate(dt.Rows(0)("Ngay_bao_ve")))
        Assert.Equal(1, da.DanhSachHoiDongPhanBien_Delete(h2))
        ' Deleting h2 removes only that council, and h1 still loads.
        Assert.Equal(0, da.DanhSachHoiDongPhanBien_Load(h2).Rows.Count)
        Assert.Equal(1, da.DanhSachHoiDongPhanBien_Load(h1).Rows.Count)
    End Sub

    <Fact>
    Public Sub Keeps_members_and_their_evaluations_minus_one_for_none()
        fx.Seed("INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('CB501', 'Minh'), ('CB502', 'Nga');")
        ' These councils use topic 0, since the member calls are keyed only by council id.
        Dim h1 = da.DanhSachHoiDongPhanBien_Insert(Council(0, 1, "PB5"))
        Dim h2 = da.DanhSachHoiDongPhanBien_Insert(Council(0, 1, "PB6"))
        Dim m = New TELVILIODanhSachHoiDongPhanBien With {.ID_hoi_dong = h1, .ID_chuc_danh = 1, .Danh_gia = 8, .Ma_cb = "CB501"}
        da.DanhSachHoiDongPhanBienChiTiet_Insert(m)
        ' The same object is reused for the second member. A Danh_gia of -1 is read back below as
        ' NULL.
        m.ID_chuc_danh = 2 : m.Danh_gia = -1 : m.Ma_cb = "CB502"
        Dim id2 = da.DanhSachHoiDongPhanBienChiTiet_Insert(m)
        m.ID_hoi_dong = h2
        ' The same member is also added to h2, so the delete of h1's members can be shown to spare
        ' h2.
        da.DanhSachHoiDongPhanBienChiTiet_Insert(m)
        Dim dt = da.DanhSachHoiDongPhanBienChiTiet_Load(h1)
        Assert.Equal(8, CInt(dt.Rows(0)("Danh_gia")))
        ' Member rows carry the staff name looked up by Ma_cb.
        Assert.Equal("Nga", dt.Rows(1)("Ho_ten"))
        Assert.True(IsDBNull(dt.Rows(1)("Danh_gia")))
        m.ID_hoi_dong_chi_tiet = id2 : m.Danh_gia = 0
        ' The update returns a table whose first cell is the number of rows changed.
        Assert.Equal(1, CInt(da.DanhSachHoiDongPhanBienChiTiet_Update(m).Rows(0)(0)))
        ' An evaluation of 0 is kept as 0; only -1 is read back as NULL.
        Assert.Equal(0, CInt(da.DanhSachHoiDongPhanBienChiTiet_Load(h1).Rows(1)("Danh_gia")))
        m.Danh_gia = -1
        da.DanhSachHoiDongPhanBienChiTiet_Update(m)
        Assert.True(IsDBNull(da.DanhSachHoiDongPhanBienChiTiet_Load(h1).Rows(1)("Danh_gia")))
        Assert.Equal(2, da.DanhSachHoiDongPhanBienChiTiet_Delete(h1))
        Assert.Equal(0, da.DanhSachHoiDongPhanBienChiTiet_Load(h1).Rows.Count)
        Assert.Equal(1, da.DanhSachHoiDongPhanBienChiTiet_Load(h2).Rows.Count)
    End Sub
End Class
