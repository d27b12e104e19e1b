Imports Xunit
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects

''' <summary>Job: record the outcome of a room equipment repair request and list a room's requests.</summary>
Public Class ThietBiPhong_YeuCauSuaTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Runs once calling the database directly and once with useAPI True, going through the API
    ''' address that the fixture sets.
    ''' </summary>
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Outcomes_are_recorded_and_a_rooms_requests_listed(web As Boolean)
        ' Each run uses its own rooms (810/811 or 820/821) because both runs share the class's
        ' fixture database.
        Dim room = If(web, 820, 810)
        fx.Seed("INSERT INTO PLAN_CanBo (Ma_cb, Ho_ten) VALUES ('CB" & room & "', 'Tho " & room & "'); " &
                "INSERT INTO KTX_ThietBiPhong_YeuCauSua (ID_phong_ktx, Noi_dung, Ngay_yeu_cau, isDa_sua) VALUES (" & room &
                ", 'Quat', '2026-03-01', 0), (" & room & ", 'Den', '2026-03-02', 0), (" & room + 1 & ", 'Voi', '2026-03-03', 0);")
        ' The largest ID_cb is the staff member just seeded.
        Dim cb = CStr(TELVILIOConnect.Connect.SelectTable("SELECT MAX(ID_cb) FROM PLAN_CanBo").Rows(0)(0))
        Dim dal As New ThietBiPhong_YeuCauSua_DataAccess()
        Try
            ' useAPI is a global setting, so the Finally block sets it back to False for the tests
            ' that follow.
            API.mdlCommon.useAPI = web
            Dim rows = dal.ThietBiPhong_YeuCauSua_Load(room).Rows
            ' The load returns only this room's two requests, Den then Quat, so rows(0) is Den.
            Assert.Equal({"Den", "Quat"}, rows.Cast(Of DataRow).Select(Function(r) CStr(r("Noi_dung"))))
            Assert.Equal(1, dal.ThietBiPhong_YeuCauSua_CapNhat(New TELVILIOThietBiPhong_YeuCauSua With {
                .ID_yeu_cau = CInt(rows(0)("ID_yeu_cau")), .IsDa_sua = True, .ID_cb = cb, .Ngay_hoan_thanh = #3/5/2026#, .Ghi_chu = "Thay bong"}))
            ' Not repaired: no staff member ("") and no completion date.
            Assert.Equal(1, dal.ThietBiPhong_YeuCauSua_CapNhat(New TELVILIOThietBiPhong_YeuCauSua With {
                .ID_yeu_cau = CInt(rows(1)("ID_yeu_cau")), .Ghi_chu = "Cho linh kien"}))
            ' A request ID that does not exist updates nothing.
            Assert.Equal(0, dal.ThietBiPhong_YeuCauSua_CapNhat(New TELVILIOThietBiPhong_YeuCauSua With {.ID_yeu_cau = -1}))
            rows = dal.ThietBiPhong_YeuCauSua_Load(room).Rows
            Assert.True(CBool(rows(0)("isDa_sua")))
            Assert.Equal("Tho " & room, rows(0)("Ho_ten_cb"))
            Assert.Equal(#3/5/2026#, CDate(rows(0)("Ngay_hoan_thanh")))
            Assert.False(CBool(rows(1)("isDa_sua")))
            ' The unrepaired request keeps null staff and date, while its note is saved.
            Assert.True(IsDBNull(rows(1)("ID_cb")) AndAlso IsDBNull(rows(1)("Ngay_hoan_thanh")))
            Assert.Equal("Cho linh kien", rows(1)("Ghi_chu"))
            ' The request for room + 1 is untouched and is listed on its own.
            Assert.Equal(1, dal.ThietBiPhong_YeuCauSua_Load(room + 1).Rows.Count)
        Finally
            API.mdlCommon.useAPI = False
        End Try
    End Sub
End Class
