Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: take admission applications (TUYENSINH_DAL): check that a code is free, get the next code,
''' insert, update and delete an applicant (temporary and main table), list a year's applicants.
''' </summary>
Public Class TuyenSinhTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly dal As New TUYENSINH_DAL()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Builds an applicant with fixed registration and birth dates and ID_he 1; callers vary the
    ''' code, name, year, programme and score.
    ''' </summary>
    Private Shared Function NewHoSo(ma As String, ten As String, nam As Integer, nganh As String, tong As Double) As HoSo
        Return New HoSo With {.Ma_ho_so = ma, .Ho_ten = ten, .Nam_nhap_hoc = nam, .Nganh_tuyen_sinh = nganh,
            .Tong_diem = tong, .Ngay_dang_ky = #7/1/2024#, .Ngay_sinh = #3/4/2006#, .ID_he = 1}
    End Function

    <Fact>
    Public Sub Applications_are_taken_listed_updated_and_deleted()
        Dim id1 = dal.Insert_HoSoTemp_TuyenSinh(NewHoSo("A101", "Le An", 2091, "N1", 21.5))
        Dim b = NewHoSo("A102", "Tran Binh", 2091, "N1", 25)
        ' A Nothing birth date reads back as DBNull further down.
        b.Ngay_sinh = Nothing
        Dim id2 = dal.Insert_HoSoTemp_TuyenSinh_TiepNhan(b)
        ' This applicant has a different intake year, so the 2091 lists leave it out.
        dal.Insert_HoSoTemp_TuyenSinh(NewHoSo("A103", "Other Year", 2092, "N1", 20))
        Assert.True(id1 > 0 AndAlso id2 > id1)

        Dim list = dal.Load_HoSo_TuyenSinh(2091)
        Assert.Equal({"A101", "A102"}, list.Rows.Cast(Of DataRow).Select(Function(r) r("Ma_ho_so").ToString()))
        ' The score list puts Tran Binh's 25 ahead of Le An's 21.5.
        Dim diem = dal.Load_HoSo_TuyenSinh_diem(2091)
        Assert.Equal("Tran Binh", diem.Rows(0)("Ho_ten"))
        Assert.Equal(25.0, CDbl(diem.Rows(0)("Tong_diem")))

        Dim row = dal.Load_HoSo_SinhVien(id2).Rows(0)
        Assert.True(IsDBNull(row("Ngay_sinh")))
        Assert.Equal(2091, CInt(row("Nam_nhap_hoc")))

        Dim a = NewHoSo("A101", "Le Van An", 2091, "N1", 22)
        ' Update_HoSo changes the row given by its second argument and returns 1; an ID with no
        ' row returns 0.
        Assert.Equal(1, dal.Update_HoSo(a, id1))
        row = dal.Load_HoSo_SinhVien(id1).Rows(0)
        Assert.Equal("Le Van An", row("Ho_ten"))
        Assert.Equal(0, dal.Update_HoSo(a, id2 + 1000))

        ' A second delete of the same temporary row gives 0, leaving one 2091 applicant.
        Assert.Equal(1, dal.Delete_HoSoTemp(id1))
        Assert.Equal(0, dal.Delete_HoSoTemp(id1))
        Assert.Equal(1, dal.Load_HoSo_TuyenSinh(2091).Rows.Count)
    End Sub

    <Fact>
    Public Sub Codes_are_checked_per_year_and_the_highest_is_found()
        dal.Insert_HoSoTemp_TuyenSinh(NewHoSo("C9", "Mot", 2093, "N7", 0))
        dal.Insert_HoSoTemp_TuyenSinh(NewHoSo("C10", "Hai", 2093, "N7", 0))
        dal.Insert_HoSoTemp_TuyenSinh(NewHoSo("C11", "Ba", 2093, "N8", 0))
        ' This code contains an apostrophe, and checkMaHoSo still finds it as taken.
        dal.Insert_HoSoTemp_TuyenSinh(NewHoSo("O'C1", "Bon", 2093, "N9", 0))

        ' checkMaHoSo returns False when the code is taken in that year and True when it is free,
        ' so C10 is free in 2094 and C12 is free in 2093.
        Assert.False(dal.checkMaHoSo("C10", "2093"))
        Assert.True(dal.checkMaHoSo("C10", "2094"))
        Assert.True(dal.checkMaHoSo("C12", "2093"))
        Assert.False(dal.checkMaHoSo("O'C1", "2093"))

        ' Generate_MaHS works per year and programme. For N7 it returns C10, not C9, although C9
        ' sorts after C10 as text; a year with no applicants gives one row holding DBNull.
        Assert.Equal("C10", dal.Generate_MaHS(2093, "N7").Rows(0)("Ma_ho_so"))
        Assert.Equal("C11", dal.Generate_MaHS(2093, "N8").Rows(0)("Ma_ho_so"))
        Assert.True(IsDBNull(dal.Generate_MaHS(2094, "N7").Rows(0)("Ma_ho_so")))
    End Sub

    <Fact>
    Public Sub Approved_applications_go_to_the_main_table_and_are_deleted_there()
        ' Insert_HoSo_TuyenSinh writes the main table, and the ID it returns is what
        ' Load_HoSo_XetDuyet shows as ID_sv.
        Dim id1 = dal.Insert_HoSo_TuyenSinh(NewHoSo("D201", "Pham Cuong", 2095, "N1", 24))
        Dim id2 = dal.Insert_HoSo_TuyenSinh(NewHoSo("D202", "Vu Dung", 2095, "N2", 23))
        dal.Insert_HoSoTemp_TuyenSinh(NewHoSo("D203", "Desk Only", 2095, "N1", 20))
        Assert.True(id2 > id1)

        ' checkMaHoSo1 takes no year and looks only at the main table, so D203, entered only as a
        ' temporary row, counts as free.
        Assert.False(dal.checkMaHoSo1("D201"))
        Assert.True(dal.checkMaHoSo1("D203"))
        Dim dd = dal.Load_HoSo_XetDuyet(2095)
        Assert.Equal({"D201", "D202"}, dd.Rows.Cast(Of DataRow).Select(Function(r) r("Ma_ho_so").ToString()))
        Assert.Equal(id1, CInt(dd.Rows(0)("ID_sv")))

        Assert.Equal(1, dal.Delete_HoSo(id1))
        ' Rows can be deleted by ID or by code; deleting the same code again gives 0.
        Assert.Equal(1, dal.Delete_MaHoSo("D202"))
        Assert.Equal(0, dal.Delete_MaHoSo("D202"))
        Assert.Equal(0, dal.Load_HoSo_XetDuyet(2095).Rows.Count)
        Assert.True(dal.checkMaHoSo1("D201"))
        ' Only D203's temporary row remains in the 2095 list.
        Assert.Equal(1, dal.Load_HoSo_TuyenSinh(2095).Rows.Count)
    End Sub
End Class
