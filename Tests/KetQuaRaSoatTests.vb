Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Checks KetQuaRaSoat_DataAccess end to end against the database that StandInFixture serves. It
''' seeds students and one staff member, then creates three topics through DeTai_DataAccess and
''' records one screening result per topic. It then lists results by class, reloads one result,
''' updates it and deletes another. The ID that KetQuaRaSoat_Insert returns for each result is kept
''' in ids in insertion order, so later steps address results by position.
''' </summary>
Public Class KetQuaRaSoatTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly da As New KetQuaRaSoat_DataAccess()
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub Records_screening_results_and_lists_them_by_class()
        fx.Seed("INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten, ID_lop) VALUES ('SV801', 'Quang', 81), ('SV802', 'Son', 82);
                 INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('CB801', 'Tam');")
        Dim topics As New DeTai_DataAccess()
        Dim ids As New List(Of Integer)
        ' SV801 appears twice, so class 81 gets two results and class 82 gets one; Lan takes 1, 2
        ' and 3 from the list's size.
        For Each sv In {"SV801", "SV801", "SV802"}
            Dim idSv = TELVILIOConnect.Connect.SelectTable("SELECT ID_sv FROM STU_HoSoSinhVien WHERE Ma_sv = '" & sv & "'").Rows(0)(0)
            Dim t = topics.Insert_DeTai(New TELVILIODeTai With {.ID_sv = New TELVILIODanhSachSinhVien With {.ID_sv = CStr(idSv)},
                .ID_cb_1 = New TELVILIOCanBo, .ID_cb_2 = New TELVILIOCanBo, .Ten_de_tai = "T" & sv, .Nam = 2036, .Dot = 1})
            ids.Add(da.KetQuaRaSoat_Insert(New TELVILIOKetQuaRaSoat With {.ID_de_tai = t, .Lan = ids.Count + 1, .Ngay_nhan = #2036-03-01#,
                .Ngay_thong_bao_ket_qua = #2036-03-10#, .Ma_cb = "CB801", .Ty_le_trung_lap = 12.5, .File_dinh_kem = "f.pdf", .Ket_luan = "Dat"}))
        Next
        Assert.Equal(2, da.KetQuaRaSoat_LoadByID_lops("81").Rows.Count)
        ' The class argument is a comma-separated list, so "81,82" covers all three results.
        Assert.Equal(3, da.KetQuaRaSoat_LoadByID_lops("81,82").Rows.Count)
        Dim dt = da.KetQuaRaSoat_Load(ids(2))
        Assert.Equal("SV802", dt.Rows(0)("Ma_sv"))
        Assert.Equal("Tam", dt.Rows(0)("Ho_ten_cb"))
        Assert.Equal(12.5, CDbl(dt.Rows(0)("Ty_le_trung_lap")))
        ' File_dinh_kem is left unset here, and the reload below expects DBNull, so the update
        ' writes every column, not only those that were set.
        Dim upd = New TELVILIOKetQuaRaSoat With {.ID = ids(2), .ID_de_tai = CInt(dt.Rows(0)("ID_de_tai")), .Lan = 2, .Ngay_nhan = #2036-04-01#,
            .Ngay_thong_bao_ket_qua = #2036-04-09#, .Ma_cb = "CB801", .Ty_le_trung_lap = 31.25, .Ket_luan = "Khong dat"}
        Assert.Equal(1, da.KetQuaRaSoat_Update(upd))
        dt = da.KetQuaRaSoat_Load(ids(2))
        Assert.Equal("Khong dat", dt.Rows(0)("Ket_luan"))
        Assert.Equal(31.25, CDbl(dt.Rows(0)("Ty_le_trung_lap")))
        Assert.Equal(#2036-04-09#, CDate(dt.Rows(0)("Ngay_thong_bao_ket_qua")))
        Assert.True(IsDBNull(dt.Rows(0)("File_dinh_kem")))
        ' Deleting the first SV801 result leaves class 81 with one.
        Assert.Equal(1, da.KetQuaRaSoat_Delete(ids(0)))
        Assert.Equal(0, da.KetQuaRaSoat_Load(ids(0)).Rows.Count)
        Assert.Equal(1, da.KetQuaRaSoat_LoadByID_lops("81").Rows.Count)
    End Sub
End Class
