Imports Xunit
Imports TELVILIO.DataAccess

''' <summary>Job: list a cleaning round's sign-ups and mark a student's cleaning done or not.</summary>
Public Class DanhSachDangKyVeSinhTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Theory, InlineData(False), InlineData(True)>
    Public Sub Sign_ups_are_listed_and_marked_done_or_not(web As Boolean)
        Dim k = If(web, "VSB", "VSA")
        ' Seeds a round named by the prefix, then one sign-up, not yet done, for each of the two
        ' students.
        fx.Seed("INSERT INTO KTX_DotVeSinh (Ten_dot_ve_sinh) VALUES ('" & k & "'); " &
                "INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten) VALUES ('" & k & "1', 'An'), ('" & k & "2', 'Binh'); " &
                "INSERT INTO KTX_DanhSachDangKyVeSinh (ID_dot_ve_sinh, ID_sv, isHoan_thanh) SELECT (SELECT MAX(ID_dot_ve_sinh) " &
                "FROM KTX_DotVeSinh), ID_sv, 0 FROM STU_HoSoSinhVien WHERE Ma_sv LIKE '" & k & "%';")
        ' The round just seeded has the highest id. It is read through the direct connection
        ' before the flag is switched.
        Dim dot = CInt(TELVILIOConnect.Connect.SelectTable("SELECT MAX(ID_dot_ve_sinh) FROM KTX_DotVeSinh").Rows(0)(0))
        Dim dal As New DanhSachDangKyVeSinh_DataAccess()
        Try
            API.mdlCommon.useAPI = web
            Dim rows = dal.DanhSachDangKyVeSinh_Load(dot).Rows
            Assert.Equal({k & "1", k & "2"}, rows.Cast(Of DataRow).Select(Function(r) CStr(r("Ma_sv"))))
            Assert.Equal(k, rows(0)("Ten_dot_ve_sinh"))
            ' Taken as text because the update takes the student id as a string.
            Dim sv = CStr(rows(1)("ID_sv"))
            Assert.Equal(1, dal.DanhSachDangKyVeSinh_Update(dot, sv, True))
            ' A round id that does not exist updates nothing and returns 0.
            Assert.Equal(0, dal.DanhSachDangKyVeSinh_Update(dot + 100, sv, True))
            rows = dal.DanhSachDangKyVeSinh_Load(dot).Rows
            Assert.False(CBool(rows(0)("isHoan_thanh")))
            Assert.True(CBool(rows(1)("isHoan_thanh")))
            ' Marking a sign-up done stamps a completion date. Marking it not done clears that
            ' date again.
            Assert.False(IsDBNull(rows(1)("Ngay_hoan_thanh")))
            Assert.Equal(1, dal.DanhSachDangKyVeSinh_Update(dot, sv, False))
            Assert.True(IsDBNull(dal.DanhSachDangKyVeSinh_Load(dot).Rows(1)("Ngay_hoan_thanh")))
        Finally
            API.mdlCommon.useAPI = False
        End Try
        ' Runs after the flag is reset and checks through the direct connection that no sign-up is
        ' left marked done.
        Assert.Equal(0, CInt(TELVILIOConnect.Connect.SelectTable("SELECT COUNT(*) FROM KTX_DanhSachDangKyVeSinh WHERE isHoan_thanh = 1").Rows(0)(0)))
    End Sub
End Class
