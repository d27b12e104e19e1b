Imports Xunit
Imports TELVILIO.DataAccess

''' <summary>Job: close a month's electricity and water charges: check the date, compute and close, list the month, lock or unlock it.</summary>
Public Class ChotTienDienNuocTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ' October 2030 through the database, January 2031 through the web API; both in school year
    ' 2030-2031, the readings of the month before (September, December) giving the use.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A_month_is_checked_closed_listed_locked_and_unlocked(web As Boolean)
        Dim m = If(web, 1, 10), y = If(web, 2031, 2030), gia = If(web, {3500, 12000}, {3000, 10000})
        Dim a = "D" & m & "A", b = "D" & m & "B"
        Dim reading = Function(room As String, t As Integer, dien As Integer, nuoc As Integer) "((SELECT ID_phong_ktx FROM KTX_PhongKyTucXa WHERE So_phong_ktx = '" &
            room & "'), " & t & ", 1, '2030-2031', " & dien & ", " & nuoc & ")"
        fx.Seed("INSERT INTO KTX_PhongKyTucXa (So_phong_ktx) VALUES ('" & a & "'), ('" & b & "'); " &
                "INSERT INTO KTX_DonGiaDienNuoc (Tu_ngay, Don_gia_dien, Don_gia_nuoc) VALUES ('" & If(web, "2030-12-15", "2030-09-01") & "', " & gia(0) & ", " & gia(1) & "); " &
                "INSERT INTO KTX_SoDienNuoc (ID_phong_ktx, Thang, Ky, Nam_hoc, Chi_so_dien, Chi_so_nuoc) VALUES " &
                reading(a, If(web, 12, 9), 100, 10) & ", " & reading(a, m, 250, 18) & ", " & reading(b, m, 80, 5) & "; " &
                "INSERT INTO KTX_GiaPhong (ID_phong_ktx, Thang, Nam_hoc, Gia_phong, So_Dien_MienGiam, So_Khoi_Nuoc_MienGiam) " &
                "SELECT ID_phong_ktx, " & m & ", '2030-2031', 0, 50, 3 FROM KTX_PhongKyTucXa WHERE So_phong_ktx = '" & a & "';")
        Dim ngay As New Date(y, m, 28)
        Dim dal As New ChotTienDienNuoc_DataAccess()
        Try
            API.mdlCommon.useAPI = web
            Assert.Equal(0, dal.CheckThoiGian(ngay))
            Assert.True(dal.ChotTienDienNuoc(ngay))
            Assert.Equal(1, dal.CheckThoiGian(ngay))
            Dim rows = dal.Load(m, y).Rows
            Assert.Equal({a, b}, rows.Cast(Of DataRow).Select(Function(r) CStr(r("So_phong_ktx"))))
            ' Room A: 150 kWh less 50 free, 8 m3 less 3 free; room B has no reading before: no use.
            Assert.Equal({150, 8, 100 * gia(0), 5 * gia(1), 100 * gia(0) + 5 * gia(1)},
                         {"So_dien", "So_nuoc", "Tien_dien", "Tien_nuoc", "Tong_tien"}.Select(Function(c) CInt(rows(0)(c))))
            Assert.Equal({0, 0}, {"So_dien", "Tong_tien"}.Select(Function(c) CInt(rows(1)(c))))
            Assert.True(dal.Unlock_Lock(m, y, True))
            Assert.Equal(2, dal.CheckThoiGian(ngay))
            Assert.False(dal.ChotTienDienNuoc(ngay))
            Assert.True(dal.Unlock_Lock(m, y, False))
            Assert.True(dal.ChotTienDienNuoc(ngay))
            Assert.Equal(2, dal.Load(m, y).Rows.Count)
            Assert.False(dal.Unlock_Lock(m, y + 5, True))
        Finally
            API.mdlCommon.useAPI = False
        End Try
    End Sub
End Class
