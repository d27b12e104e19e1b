Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: keep a doctoral candidate's proposal-defence committee, open and closed (Kin).
''' </summary>
Public Class BaoVeDeCuong_HoiDongTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New BaoVeDeCuong_HoiDong_DataAccess()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>Seeds a student with one thesis idea and returns (ID_sv, ID_luan_an_y_tuong).</summary>
    Friend Shared Function SeedIdea(fx As StandInFixture, ma As String) As Integer()
        ' Inserts the student, then one idea row found by that student's code; each caller passes
        ' its own code, such as NCS01, so the lookup matches only its own rows.
        fx.Seed($"INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten) VALUES ('{ma}', N'NCS {ma}');" &
                $"INSERT INTO NCS_LuanAnDangKyYTuong (ID_sv, Ten_luan_an_VN) SELECT ID_sv, N'Y tuong {ma}' FROM STU_HoSoSinhVien WHERE Ma_sv = '{ma}';")
        ' Reads back the ids the database assigned: r(0) is ID_sv and r(1) is ID_luan_an_y_tuong.
        Dim r = TELVILIOConnect.Connect.SelectTable($"SELECT s.ID_sv, y.ID_luan_an_y_tuong FROM STU_HoSoSinhVien s JOIN NCS_LuanAnDangKyYTuong y ON y.ID_sv = s.ID_sv WHERE s.Ma_sv = '{ma}'").Rows(0)
        Return {CInt(r(0)), CInt(r(1))}
    End Function

    ''' <summary>
    ''' Builds a committee for an idea and a defence round: decision number QD-lan, five members
    ''' with codes C, lan, n and title ids 1 to 5, and a fixed name and account for member 3; for
    ''' round 2, Ma_cb1 is "C21".
    ''' </summary>
    Friend Shared Function HoiDong(idea As Integer, lan As Integer) As TELVILIOBaoVeDeCuong_HoiDong
        Dim h As New TELVILIOBaoVeDeCuong_HoiDong With {.ID_luan_an_y_tuong = idea, .Lan_bao_ve = lan, .So_quyet_dinh = $"QD-{lan}", .Ngay_quyet_dinh = #2026-06-01#}
        For n = 1 To 5
            ' CallByName sets Ma_cb1 to Ma_cb5 and ID_chuc_danh_cb1 to ID_chuc_danh_cb5 by name,
            ' so the class needs properties with exactly those names, or this throws at run time.
            CallByName(h, "Ma_cb" & n, CallType.Let, $"C{lan}{n}")
            CallByName(h, "ID_chuc_danh_cb" & n, CallType.Let, n)
        Next
        h.Ho_ten_cb3 = "Ngo Bao" : h.So_tai_khoan_cb3 = "0012345"
        Return h
    End Function

    <Fact>
    Public Sub Keeps_the_open_committee()
        Dim ids = SeedIdea(fx, "NCS01")
        Dim id1 = da.BaoVeDeCuong_HoiDong_Insert(HoiDong(ids(1), 1))
        ' Two rounds for the same idea are two separate committees with their own ids.
        Dim id2 = da.BaoVeDeCuong_HoiDong_Insert(HoiDong(ids(1), 2))
        Dim r = da.BaoVeDeCuong_HoiDong_Load(id1).Rows(0)
        Assert.Equal("Ngo Bao", r("Ho_ten_cb3"))
        Assert.Equal("0012345", r("So_tai_khoan_cb3"))
        Assert.Equal(5, CInt(r("ID_chuc_danh_cb5")))
        ' Update is keyed by ID_y_tuong_hoi_dong_de_cuong, so that field is set to id2 on a new
        ' round-2 build; only Ma_cb5 differs from the stored row.
        Dim h = HoiDong(ids(1), 2) : h.ID_y_tuong_hoi_dong_de_cuong = id2 : h.Ma_cb5 = "X9"
        Assert.Equal(1, da.BaoVeDeCuong_HoiDong_Update(h))
        Dim dt = da.BaoVeDeCuong_HoiDong_Load_TheoSinhVien(ids(0))
        Assert.Equal(2, dt.Rows.Count)
        ' The test expects round 2, the updated committee, to be the second row of the student's
        ' list.
        Assert.Equal("X9", dt.Rows(1)("Ma_cb5"))
        Assert.Equal(1, da.BaoVeDeCuong_HoiDong_Delete(id1))
        ' Deleting a committee that is already gone returns 0.
        Assert.Equal(0, da.BaoVeDeCuong_HoiDong_Delete(id1))
        Assert.Equal(1, da.BaoVeDeCuong_HoiDong_Load_TheoSinhVien(ids(0)).Rows.Count)
    End Sub

    <Fact>
    Public Sub Keeps_the_closed_committee_apart()
        ' A staff row with code C12 lets the closed load fill Ho_ten_cb2, because in round 1 the
        ' second member's code is C12.
        fx.Seed("INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('C12', N'Do Quang');")
        Dim ids = SeedIdea(fx, "NCS02")
        Dim other = SeedIdea(fx, "NCS03")
        Dim id1 = da.BaoVeDeCuong_HoiDongKin_Insert(HoiDong(ids(1), 1))
        Dim id2 = da.BaoVeDeCuong_HoiDongKin_Insert(HoiDong(other(1), 1))
        Dim h = HoiDong(ids(1), 2) : h.ID_y_tuong_hoi_dong_de_cuong = id1
        ' Updating the closed committee with a round-2 build changes its decision number to QD-2
        ' and its member codes, so Ma_cb1 becomes C21.
        Assert.Equal(1, da.BaoVeDeCuong_HoiDongKin_Update(h))
        Dim r = da.BaoVeDeCuong_HoiDongKin_Load_TheoSinhVien(ids(0)).Rows(0)
        Assert.Equal("C21", r("Ma_cb1"))
        Assert.Equal(4, CInt(r("ID_chuc_danh_cb4")))
        Assert.Equal("QD-2", r("So_quyet_dinh"))
        Assert.Equal("Do Quang", da.BaoVeDeCuong_HoiDongKin_Load_TheoSinhVien(other(0)).Rows(0)("Ho_ten_cb2"))
        ' The closed committee does not show up in the open committee's load.
        Assert.Equal(0, da.BaoVeDeCuong_HoiDong_Load_TheoSinhVien(ids(0)).Rows.Count)
        Assert.Equal(1, da.BaoVeDeCuong_HoiDongKin_Delete(id2))
        Assert.Equal(0, da.BaoVeDeCuong_HoiDongKin_Load_TheoSinhVien(other(0)).Rows.Count)
        ' Deleting the other student's closed committee leaves this student's committee in place.
        Assert.Equal(1, da.BaoVeDeCuong_HoiDongKin_Load_TheoSinhVien(ids(0)).Rows.Count)
    End Sub
End Class
