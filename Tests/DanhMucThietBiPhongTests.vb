Imports Xunit
Imports TELVILIO.DataAccess
Imports TELVILIO.Objects

''' <summary>Job: assign equipment to a room: list what a room lacks and holds, add an item, remove a room's items.</summary>
Public Class DanhMucThietBiPhongTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    <Theory, InlineData(False), InlineData(True)>
    Public Sub Items_are_added_listed_and_removed(web As Boolean)
        ' Each case seeds its own item codes and room, so the two runs share no rows. For example,
        ' web=True gives codes TB1..TB3 and room 920.
        Dim k = If(web, "TB", "TA"), room = If(web, 920, 910)
        fx.Seed("INSERT INTO KTX_DanhMucThietBi (Ma_thiet_bi, Ten_thiet_bi) VALUES ('" & k & "1', 'Giuong'), ('" & k & "2', 'Tu'), ('" & k & "3', 'Quat');")
        ' Keeps only codes with this run's prefix, so rows seeded by other tests or by the other
        ' run do not affect the comparisons. The codes stay in the order the table returns them.
        Dim codes = Function(t As DataTable) t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Ma_thiet_bi"))).Where(Function(c) c.StartsWith(k)).ToArray()
        Dim dal As New DanhMucThietBiPhong_DataAccess()
        Try
            API.mdlCommon.useAPI = web
            ' Before any insert, all three seeded items are listed as absent from the room.
            Dim free = dal.DanhMucThietBiPhong_Not_Exists(room)
            Assert.Equal({k & "1", k & "2", k & "3"}, codes(free))
            ' Looks up the item's ID_thiet_bi by code in the free list read before any insert. A
            ' code not in that table fails with an index error.
            Dim add = Function(c As String, r As Integer, n As Integer, gia As Integer) dal.DanhMucThietBiPhong_Insert(New DanhMucThietBiPhongKTX With {
                .ID_thiet_bi = CInt(free.Select("Ma_thiet_bi = '" & k & c & "'")(0)("ID_thiet_bi")), .ID_phong_ktx = r, .So_luong = n, .Don_gia = gia})
            Assert.True(add("1", room, 4, 1500000) > 0)
            Assert.True(add("3", room, 2, 300000) > 0)
            ' Inserting the same item into the same room again returns 0, not a new id.
            Assert.Equal(0, add("1", room, 9, 9))
            ' Item 2 goes into the neighbouring room, so it must still be listed as missing from
            ' this room.
            Assert.True(add("2", room + 1, 1, 1) > 0)
            Assert.Equal({k & "2"}, codes(dal.DanhMucThietBiPhong_Not_Exists(room)))
            ' The held list takes the room id as a string.
            Dim held = dal.DanhMucThietBiPhong_Exists(CStr(room))
            Assert.Equal({k & "1", k & "3"}, codes(held))
            ' Quantity and price are read back in the held list's row order, item 1 then item 3.
            Assert.Equal({4, 1500000, 2, 300000}, {held.Rows(0)("So_luong"), held.Rows(0)("Don_gia"), held.Rows(1)("So_luong"), held.Rows(1)("Don_gia")}.Select(Function(v) CInt(v)))
            ' Delete returns the number of rows removed, here the room's two items, and leaves the
            ' neighbouring room's row.
            Assert.Equal(2, dal.DanhMucThietBiPhong_Delete(room))
            Assert.Equal(0, dal.DanhMucThietBiPhong_Exists(CStr(room)).Rows.Count)
            Assert.Equal(1, dal.DanhMucThietBiPhong_Exists(CStr(room + 1)).Rows.Count)
            ' A room id that is not a number fails in the procedure and reaches the caller.
            Assert.ThrowsAny(Of Exception)(Function() dal.DanhMucThietBiPhong_Exists("P" & room))
        Finally
            ' Resets the shared flag even when an assertion fails, so later tests start on the
            ' direct path.
            API.mdlCommon.useAPI = False
        End Try
    End Sub
End Class
