Imports Xunit
Imports TELVILIO.Objects
Imports TELVILIO.DataAccess
Imports TELVILIOConnect

''' <summary>
''' Job: record an other-fee receipt with its lines, and delete one.
''' </summary>
Public Class BienLaiThuKhacTests
    Implements IClassFixture(Of StandInFixture)
    Private ReadOnly fx As StandInFixture
    Private ReadOnly dal As New BienLaiThuKhac_DataAccess()

    Public Sub New(fx As StandInFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Adds one line to a receipt and returns the line's id, or 0 when the receipt does not exist,
    ''' as the second test shows.
    ''' </summary>
    Private Function Line(bienLai As Integer, thuChi As Integer, soTien As Integer) As Integer
        Return dal.BienLaiThuKhacChiTiet_Insert(New TELVILIOBienLaiThuKhacChiTiet With {.ID_bien_lai = bienLai, .ID_thu_chi = thuChi, .So_tien = soTien})
    End Function

    <Fact>
    Public Sub Receipts_are_recorded_with_lines_and_deleted()
        Dim b1 = dal.BienLaiThuKhac_Insert(New TELVILIOBienLaiThuKhac With {.Hoc_ky = 1, .Nam_hoc = "2061-2062", .ID_sv = "61",
            .So_phieu = "KTX-61", .Ngay_thu = New Date(2061, 9, 15), .So_tien = 150, .ID_co_so = 6})
        ' b2 passes Date's default (year 1) and no ID_co_so; the stored row below holds NULL for
        ' both, so the insert turns those defaults into NULL.
        Dim b2 = dal.BienLaiThuKhac_Insert(New TELVILIOBienLaiThuKhac With {.Hoc_ky = 1, .Nam_hoc = "2061-2062", .ID_sv = "62",
            .So_phieu = "KTX-62", .Ngay_thu = New Date(1, 1, 1), .So_tien = 70})
        Assert.True(b1 > 0 AndAlso b2 > b1)
        Dim l1 = Line(b1, 1, 100), l2 = Line(b1, 2, 50), l3 = Line(b2, 1, 70)
        ' Ids increase in insert order for receipts and for lines.
        Assert.True(l1 > 0 AndAlso l2 > l1 AndAlso l3 > l2)

        ' Tong sums each receipt's lines straight from the table: 100 + 50 = 150 for b1 and 70 for
        ' b2, the same as each receipt's own So_tien.
        Dim stored = Connect.SelectTable("SELECT ID_bien_lai, So_phieu, Ngay_thu, ID_co_so, " &
            "(SELECT SUM(c.So_tien) FROM KTX_BienLaiThuKhacChiTiet c WHERE c.ID_bien_lai = b.ID_bien_lai) AS Tong " &
            "FROM KTX_BienLaiThuKhac b WHERE Nam_hoc = '2061-2062' ORDER BY ID_bien_lai")
        Assert.Equal({"KTX-61", "KTX-62"}, stored.Select().Select(Function(r) CStr(r("So_phieu"))).ToArray())
        Assert.Equal(New Date(2061, 9, 15), CDate(stored.Rows(0)("Ngay_thu")))
        Assert.True(IsDBNull(stored.Rows(1)("Ngay_thu")))
        Assert.True(IsDBNull(stored.Rows(1)("ID_co_so")))
        Assert.Equal({150, 70}, stored.Select().Select(Function(r) CInt(r("Tong"))).ToArray())

        Assert.Equal(1, dal.BienLaiThuKhac_Delete(b1))
        ' A second delete of b1 finds nothing and returns 0.
        Assert.Equal(0, dal.BienLaiThuKhac_Delete(b1))
        Dim left = Connect.SelectTable("SELECT ID_bien_lai FROM KTX_BienLaiThuKhacChiTiet WHERE ID_bien_lai IN (" & b1 & ", " & b2 & ")")
        ' Deleting b1 also removes its two lines, while b2's line stays.
        Assert.Equal({b2}, left.Select().Select(Function(r) CInt(r(0))).ToArray())
    End Sub

    <Fact>
    Public Sub A_line_is_refused_without_its_receipt()
        ' Id 987654 is taken to have no receipt, so the line is refused with 0.
        Assert.Equal(0, Line(987654, 1, 10))
        ' Ngay_thu = Nothing on a Date gives the same default value as New Date(1, 1, 1).
        Dim b = dal.BienLaiThuKhac_Insert(New TELVILIOBienLaiThuKhac With {.Nam_hoc = "2063-2064", .So_tien = 5, .Ngay_thu = Nothing})
        Assert.Equal(1, dal.BienLaiThuKhac_Delete(b))
        ' Once its receipt is deleted, a line for that receipt is refused too.
        Assert.Equal(0, Line(b, 1, 5))
    End Sub
End Class
