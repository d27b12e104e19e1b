Imports Xunit
Imports TELVILIO.DataAccess

''' <summary>Job: close a term's room charges: list, check, compute and close, lock or unlock.</summary>
Public Class ChotTienPhongTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ' Term 1 of 2040-2041 through the database, of 2042-2043 through the web API. The room costs
    ' 500000 a month (October 100000 less); student 1 checked in on 1 September, student 2 on 15
    ' October, student 3 not at all.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A_term_is_checked_closed_listed_locked_and_unlocked(web As Boolean)
        ' Each run uses its own year, school year and room code, so the database run and the web
        ' run never see each other's rows; y = 2040 gives nh "2040-2041" and room "P2040".
        Dim y = If(web, 2042, 2040), nh = y & "-" & (y + 1), p = "P" & y
        fx.Seed("INSERT INTO KTX_PhongKyTucXa (So_phong_ktx) VALUES ('" & p & "'); " &
                "INSERT INTO STU_HoSoSinhVien (Ma_sv, Ho_ten) VALUES ('" & p & "1', 'An'), ('" & p & "2', 'Binh'), ('" & p & "3', 'Chi'); " &
                "INSERT INTO KTX_DanhSachSinhVien (ID_sv, ID_phong_ktx, Nam_hoc, Hoc_ky, Ngay_nhap_phong) SELECT s.ID_sv, r.ID_phong_ktx, '" & nh &
                "', 1, CASE s.Ma_sv WHEN '" & p & "1' THEN '" & y & "-09-01' WHEN '" & p & "2' THEN '" & y & "-10-15' END " &
                "FROM STU_HoSoSinhVien s, KTX_PhongKyTucXa r WHERE s.Ma_sv LIKE '" & p & "%' AND r.So_phong_ktx = '" & p & "'; " &
                "INSERT INTO KTX_GiaPhong (ID_phong_ktx, Thang, Nam_hoc, Gia_phong, TienPhong_MienGiam) SELECT r.ID_phong_ktx, m.T, '" & nh &
                "', 500000, CASE WHEN m.T = 10 THEN 100000 ELSE 0 END FROM KTX_PhongKyTucXa r, (SELECT 9 AS T UNION ALL SELECT 10 UNION ALL " &
                "SELECT 11 UNION ALL SELECT 12 UNION ALL SELECT 1) m WHERE r.So_phong_ktx = '" & p & "';")
        Dim dal As New ChotTienPhong_DataAccess()
        ' Formats each charged row as months/amount/locked, in the row order that Load returns.
        Dim charged = Function() dal.Load(1, nh).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("So_thang")) & "/" & CInt(r("So_tien")) & "/" & CBool(r("isLock")))
        Try
            API.mdlCommon.useAPI = web
            ' CheckThoiGian gives 0 before the term is closed, 1 once it is closed, and 2 once a
            ' row is locked.
            Assert.Equal(0, dal.CheckThoiGian(1, nh))
            ' With no start date, closing to 31 December charges the two students who checked in
            ' and skips student 3, who has no check-in date, so it returns 2.
            Assert.Equal(2, dal.ChotTienPhong(Nothing, New Date(y, 12, 31), 1, nh))
            Assert.Equal(1, dal.CheckThoiGian(1, nh))
            ' Student 1 pays September to December: 4 × 500000 − 100000 for October = 1900000.
            ' Student 2 checked in on 15 October and pays October to December: 3 × 500000 − 100000
            ' = 1400000, so a part month counts as a whole month.
            Assert.Equal({"4/1900000/False", "3/1400000/False"}, charged())
            Dim closed = dal.Load(1, nh).Rows, sv1 = CStr(closed(0)("ID_sv")), sv2 = CStr(closed(1)("ID_sv"))
            ' Closing student 2 alone from 1 December leaves student 1 as he was.
            Assert.Equal(1, dal.ChotTienPhong(New Date(y, 12, 1), New Date(y, 12, 31), 1, nh, sv2))
            ' From 1 December, student 2 pays one month: 500000.
            Assert.Equal({"4/1900000/False", "1/500000/False"}, charged())
            ' Locks student 1 alone; the term's check becomes 2, while the check for student 2
            ' alone stays 1.
            Assert.Equal(1, dal.Unlock_Lock(1, nh, sv1, True))
            Assert.Equal(2, dal.CheckThoiGian(1, nh))
            Assert.Equal(1, dal.CheckThoiGian(1, nh, sv2))
            ' Closing again from 1 November recomputes student 2 only.
            Assert.Equal(1, dal.ChotTienPhong(New Date(y, 11, 1), New Date(y, 12, 31), 1, nh))
            ' From 1 November, student 2 pays November and December, 1000000, and the locked
            ' student 1 keeps 1900000.
            Assert.Equal({"4/1900000/True", "2/1000000/False"}, charged())
            ' An empty student id unlocks every student of the term, 2 rows; term 2 has no closed
            ' rows, so locking it changes 0.
            Assert.Equal(2, dal.Unlock_Lock(1, nh, "", False))
            Assert.Equal(0, dal.Unlock_Lock(2, nh, "", True))
        Finally
            ' Reset in Finally, so a failed assertion in the web run does not leave later tests
            ' calling the API.
            API.mdlCommon.useAPI = False
        End Try
    End Sub
End Class
