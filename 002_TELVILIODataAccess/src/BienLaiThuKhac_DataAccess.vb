''' <summary>
''' Turns TELVILIOBienLaiThuKhac and TELVILIOBienLaiThuKhacChiTiet objects into SqlParameter arrays
''' and passes each array, with a fixed stored procedure name, to TELVILIOConnect.Connect.ExecuteSP,
''' returning its Integer result. Inserting a receipt, deleting a receipt and inserting one detail
''' row are separate calls, and nothing in the class ties them together, so the caller supplies the
''' ID_bien_lai that links a detail row to its receipt. The class keeps no fields, so no call
''' depends on an earlier one. Each method rethrows whatever it catches, so every failure reaches
''' the caller.
''' </summary>
Public Class BienLaiThuKhac_DataAccess
    ''' <summary>
    ''' Always writes to the database; useAPI is not checked. Dim args(34) declares 35 slots,
    ''' indices 0 to 34. A new field needs a higher bound and a filled slot.
    ''' </summary>
    Public Function BienLaiThuKhac_Insert(ByVal obj As Objects.TELVILIOBienLaiThuKhac) As Integer
        Try
            Dim args(34) As SqlClient.SqlParameter
            args(0) = New SqlClient.SqlParameter("@Hoc_ky", obj.Hoc_ky)
            args(1) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
            args(2) = New SqlClient.SqlParameter("@Dot_thu", obj.Dot_thu)
            args(3) = New SqlClient.SqlParameter("@Lan_thu", obj.Lan_thu)
            args(4) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            args(5) = New SqlClient.SqlParameter("@Thu_chi", obj.Thu_chi)
            args(6) = New SqlClient.SqlParameter("@So_phieu", obj.So_phieu)
            ' A collection date with year 1000 or earlier counts as missing and is stored as NULL.
            ' For example, the default Date value has year 1 and becomes NULL rather than being
            ' saved as that date.
            If Not obj.Ngay_thu.HasValue OrElse Year(obj.Ngay_thu.Value) <= 1000 Then
                ' Year 1001 is the first kept year: a value in year 1001 is stored as a date,
                ' while one in year 1000 is sent as NULL.
                args(7) = New SqlClient.SqlParameter("@Ngay_thu", DBNull.Value)
            Else
                ' HasValue is already known to be true here, so the Nullable value itself is
                ' passed.
                args(7) = New SqlClient.SqlParameter("@Ngay_thu", obj.Ngay_thu)
            End If
            args(8) = New SqlClient.SqlParameter("@Noi_dung", obj.Noi_dung)
            args(9) = New SqlClient.SqlParameter("@So_tien", obj.So_tien)
            args(10) = New SqlClient.SqlParameter("@So_tien_chu", obj.So_tien_chu)
            args(11) = New SqlClient.SqlParameter("@Ngoai_te", obj.Ngoai_te)
            args(12) = New SqlClient.SqlParameter("@Huy_phieu", obj.Huy_phieu)
            args(13) = New SqlClient.SqlParameter("@Ghi_chu", obj.Ghi_chu)
            args(14) = New SqlClient.SqlParameter("@Nguoi_thu", obj.Nguoi_thu)
            args(15) = New SqlClient.SqlParameter("@Printed", obj.Printed)
            args(16) = New SqlClient.SqlParameter("@Gian_thu", obj.Gian_thu)
            args(17) = New SqlClient.SqlParameter("@so_phieu_header", obj.so_phieu_header)
            args(18) = New SqlClient.SqlParameter("@ID_loai", obj.ID_loai)
            args(19) = New SqlClient.SqlParameter("@Ma_don_hang", obj.Ma_don_hang)
            args(20) = New SqlClient.SqlParameter("@So_phieu_main", obj.So_phieu_main)
            args(21) = New SqlClient.SqlParameter("@Hoc_lai", obj.Hoc_lai)
            args(22) = New SqlClient.SqlParameter("@Signature", obj.Signature)
            args(23) = New SqlClient.SqlParameter("@Hinh_thuc_thu", obj.Hinh_thuc_thu)
            args(24) = New SqlClient.SqlParameter("@Nguoi_huy", obj.Nguoi_huy)
            args(25) = New SqlClient.SqlParameter("@Nguoi_sua_phieu", obj.Nguoi_sua_phieu)
            args(26) = New SqlClient.SqlParameter("@Chi_tu_hoa_don", obj.Chi_tu_hoa_don)
            args(27) = New SqlClient.SqlParameter("@Hoa_don_chi", obj.Hoa_don_chi)
            args(28) = New SqlClient.SqlParameter("@ID_thi_sinh", obj.ID_thi_sinh)
            args(29) = New SqlClient.SqlParameter("@Nam_tuyen_sinh", obj.Nam_tuyen_sinh)
            args(30) = New SqlClient.SqlParameter("@Nhap_hoc", obj.Nhap_hoc)
            args(31) = New SqlClient.SqlParameter("@Loai_thu", obj.Loai_thu)
            args(32) = New SqlClient.SqlParameter("@Trang_thai_xuat_HD", obj.Trang_thai_xuat_HD)
            args(33) = New SqlClient.SqlParameter("@ID_co_so", obj.ID_co_so)
            args(34) = New SqlClient.SqlParameter("@So_phieu_Group", obj.So_phieu_Group)

            ' The result is whatever ExecuteSP yields for KTX_BienLaiThuKhac_ThemMoi, and this
            ' method does not check it.
            Return TELVILIOConnect.Connect.ExecuteSP("KTX_BienLaiThuKhac_ThemMoi", args)
        Catch ex As Exception
            ' A failure in building any parameter or in running the procedure goes back to the
            ' caller, and nothing is logged or swallowed here.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes one receipt by its ID_bien_lai.
    ''' </summary>
    Public Function BienLaiThuKhac_Delete(ByVal ID_bien_lai As Integer) As Integer
        Try
            ' Dim args(0) gives a one-slot array, index 0 only, which holds just the receipt ID.
            Dim args(0) As SqlClient.SqlParameter
            args(0) = New SqlClient.SqlParameter("@ID_bien_lai", ID_bien_lai)
            ' Only the ID_bien_lai is sent, so whatever happens to that receipt's detail rows is
            ' decided by KTX_BienLaiThuKhac_Xoa rather than by this method.
            Return TELVILIOConnect.Connect.ExecuteSP("KTX_BienLaiThuKhac_Xoa", args)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Each detail row carries the ID_bien_lai of its receipt, plus one ID_thu_chi and its amount
    ''' (So_tien).
    ''' </summary>
    Public Function BienLaiThuKhacChiTiet_Insert(ByVal obj As Objects.TELVILIOBienLaiThuKhacChiTiet) As Integer
        Try
            ' Dim args(2) gives three slots, indices 0 to 2, one for each field of the detail row.
            Dim args(2) As SqlClient.SqlParameter
            args(0) = New SqlClient.SqlParameter("@ID_bien_lai", obj.ID_bien_lai)
            args(1) = New SqlClient.SqlParameter("@ID_thu_chi", obj.ID_thu_chi)
            args(2) = New SqlClient.SqlParameter("@So_tien", obj.So_tien)


            ' One call stores one detail row, so a receipt with several ID_thu_chi lines needs one
            ' call per line, each carrying the same ID_bien_lai.
            Return TELVILIOConnect.Connect.ExecuteSP("KTX_BienLaiThuKhacChiTiet_ThemMoi", args)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
