Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess

''' <summary>
''' Job: record the papers each student handed in and had returned (GiayToNop_DataAccess).
''' </summary>
Public Class GiayToNopTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    ''' <summary>
    ''' Papers are handed in through `da`, while `cat` creates the paper types they refer to.
    ''' </summary>
    Private ReadOnly da As New GiayToNop_DataAccess()
    Private ReadOnly cat As New GiayTo_DataAccess()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    Private Shared Function Nop(sv As String, giayTo As Integer) As TELVILIOHoSoNop
        ' The hand-in note is "nop " followed by the paper id, so each row's note can be traced to
        ' its paper.
        Return New TELVILIOHoSoNop With {.ID_sv = sv, .ID_giay_to = giayTo, .Ban_chinh = True, .Ghi_chu_nop = "nop " & giayTo}
    End Function

    <Fact>
    Public Sub Papers_handed_in_are_listed_and_marked_returned()
        Dim g1 = cat.GiayTo_Insert("GKS", "Giay khai sinh", True)
        Dim g2 = cat.GiayTo_Insert("HB", "Hoc ba", True)
        Assert.True(da.Insert_GiayToNop(Nop("701", g1)) > 0)
        Assert.True(da.Insert_GiayToNop(Nop("701", g2)) > 0)

        ' Rows follow hand-in order, so Hoc ba is second. A paper not yet returned has Da_tra
        ' False and a null Ngay_tra.
        Dim dt = da.GiayToNop_DaNop("701")
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Hoc ba", dt.Rows(1)("Ten_giay_to"))
        Assert.Equal("nop " & g2, dt.Rows(1)("Ghi_chu_nop"))
        Assert.True(CBool(dt.Rows(0)("Ban_chinh")))
        Assert.False(CBool(dt.Rows(0)("Da_tra")))
        Assert.True(IsDBNull(dt.Rows(0)("Ngay_tra")))

        ' Update_GiayToNop finds the row by student and paper. Only g2 is marked returned, and g1
        ' stays unreturned.
        Dim tra = Nop("701", g2)
        tra.Da_tra = True
        tra.Ngay_tra = #9/15/2024#
        tra.Ghi_chu_tra = "tra ban chinh"
        Assert.Equal(1, da.Update_GiayToNop(tra))
        Dim r = da.GiayToNop_DaNop("701").Rows(1)
        Assert.True(CBool(r("Da_tra")))
        Assert.Equal(#9/15/2024#, CDate(r("Ngay_tra")))
        Assert.Equal("tra ban chinh", r("Ghi_chu_tra"))
        Assert.False(CBool(da.GiayToNop_DaNop("701").Rows(0)("Da_tra")))
    End Sub

    <Fact>
    Public Sub Check_update_and_delete_reach_only_their_student_and_paper()
        Dim g1 = cat.GiayTo_Insert("CMND", "Chung minh", True)
        Dim g2 = cat.GiayTo_Insert("ANH", "Anh 3x4", False)
        Assert.False(da.CheckExist_GiayToNop("801", g1))
        For Each g In {g1, g2}
            da.Insert_GiayToNop(Nop("801", g))
        Next
        da.Insert_GiayToNop(Nop("802", g1))
        Assert.True(da.CheckExist_GiayToNop("801", g1))
        ' Student 802 handed in only g1, so the pair 802/g2 does not exist.
        Assert.False(da.CheckExist_GiayToNop("802", g2))
        ' Updating a pair that was never handed in changes 0 rows.
        Assert.Equal(0, da.Update_GiayToNop(Nop("802", g2)))

        ' Deleting by pair removes one row, and a repeat removes none. Deleting by student alone
        ' then removes 801's remaining paper, g2, and student 802 is untouched.
        Assert.Equal(1, da.Delete_GiayToNop("801", g1))
        Assert.Equal(0, da.Delete_GiayToNop("801", g1))
        Assert.Equal(1, da.Delete_GiayToNop("801"))
        Assert.Equal(0, da.GiayToNop_DaNop("801").Rows.Count)
        Assert.Equal(1, da.GiayToNop_DaNop("802").Rows.Count)
    End Sub
End Class
