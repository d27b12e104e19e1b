' Copies the fields of one TELVILIOBaoVeDeCuong_HoiDong into a fixed-order SqlParameter array and
' runs a named stored procedure through Connect.ExecuteSP. Reads go through Connect.SelectTableSP
' and return DataTables. Each array starts with five header values (ID_luan_an_y_tuong,
' Lan_bao_ve, So_quyet_dinh, Ngay_quyet_dinh, File_dinh_kem), followed by one block per numbered
' slot cb1 to cb5. The first region sends nine fields per slot; the Kin region reads only Ma and
' ID_chuc_danh per slot from the same object type. The key that Update, Delete and Load take is
' sent as @ID_y_tuong_hoi_dong_de_cuong, the same parameter name the DanhGia methods send with
' each of their writes.
Imports Microsoft.VisualBasic

Imports System.Data.OracleClient
Imports TELVILIOConnect
Imports System.Data.SqlClient
Imports TELVILIO.Objects

Public Class BaoVeDeCuong_HoiDong_DataAccess

#Region "Hội đồng chấm điểm"
    ''' <summary>
    ''' Sends fifty parameters: five header values plus five slots of nine fields each, 5 + 5×9 =
    ''' 50. Slot k's block starts at index 5 + 9×(k−1); for cb3 that is 5 + 18 = 23, which is where
    ''' Ma_cb3 sits.
    ''' </summary>
    Public Function BaoVeDeCuong_HoiDong_Insert(ByVal obj As TELVILIOBaoVeDeCuong_HoiDong) As Integer
        Try
            ' arr(49) is an upper bound, so there are 50 slots. Adding one field per slot adds
            ' five parameters, making 55 and a bound of 54; otherwise the extra assignments throw
            ' IndexOutOfRangeException.
            Dim arr(49) As SqlParameter
            ' Every field of all five slots is sent even when a slot is empty. A property left as
            ' Nothing gives a parameter with no value, which SqlClient does not send as SQL NULL,
            ' so an empty field needs DBNull.Value or a value the procedure accepts.
            arr(0) = New SqlParameter("@ID_luan_an_y_tuong", obj.ID_luan_an_y_tuong)
            arr(1) = New SqlParameter("@Lan_bao_ve", obj.Lan_bao_ve)
            arr(2) = New SqlParameter("@So_quyet_dinh", obj.So_quyet_dinh)
            ' SqlParameter infers the SQL type from the value it is given. Ngay_quyet_dinh
            ' therefore arrives as whatever type the property holds; a String would arrive as
            ' text, not a date.
            arr(3) = New SqlParameter("@Ngay_quyet_dinh", obj.Ngay_quyet_dinh)
            arr(4) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)
            arr(5) = New SqlParameter("@Ma_cb1", obj.Ma_cb1)
            arr(6) = New SqlParameter("@Ho_ten_cb1", obj.Ho_ten_cb1)
            arr(7) = New SqlParameter("@Don_vi_cb1", obj.Don_vi_cb1)
            arr(8) = New SqlParameter("@SDT_cb1", obj.SDT_cb1)
            arr(9) = New SqlParameter("@Email_cb1", obj.Email_cb1)
            arr(10) = New SqlParameter("@ID_chuc_danh_cb1", obj.ID_chuc_danh_cb1)
            arr(11) = New SqlParameter("@Ngan_hang_cb1", obj.Ngan_hang_cb1)
            arr(12) = New SqlParameter("@So_tai_khoan_cb1", obj.So_tai_khoan_cb1)
            arr(13) = New SqlParameter("@Ma_so_thue_cb1", obj.Ma_so_thue_cb1)
            arr(14) = New SqlParameter("@Ma_cb2", obj.Ma_cb2)
            arr(15) = New SqlParameter("@Ho_ten_cb2", obj.Ho_ten_cb2)
            arr(16) = New SqlParameter("@Don_vi_cb2", obj.Don_vi_cb2)
            arr(17) = New SqlParameter("@SDT_cb2", obj.SDT_cb2)
            arr(18) = New SqlParameter("@Email_cb2", obj.Email_cb2)
            arr(19) = New SqlParameter("@ID_chuc_danh_cb2", obj.ID_chuc_danh_cb2)
            arr(20) = New SqlParameter("@Ngan_hang_cb2", obj.Ngan_hang_cb2)
            arr(21) = New SqlParameter("@So_tai_khoan_cb2", obj.So_tai_khoan_cb2)
            arr(22) = New SqlParameter("@Ma_so_thue_cb2", obj.Ma_so_thue_cb2)
            arr(23) = New SqlParameter("@Ma_cb3", obj.Ma_cb3)
            arr(24) = New SqlParameter("@Ho_ten_cb3", obj.Ho_ten_cb3)
            arr(25) = New SqlParameter("@Don_vi_cb3", obj.Don_vi_cb3)
            arr(26) = New SqlParameter("@SDT_cb3", obj.SDT_cb3)
            arr(27) = New SqlParameter("@Email_cb3", obj.Email_cb3)
            arr(28) = New SqlParameter("@ID_chuc_danh_cb3", obj.ID_chuc_danh_cb3)
            arr(29) = New SqlParameter("@Ngan_hang_cb3", obj.Ngan_hang_cb3)
            arr(30) = New SqlParameter("@So_tai_khoan_cb3", obj.So_tai_khoan_cb3)
            arr(31) = New SqlParameter("@Ma_so_thue_cb3", obj.Ma_so_thue_cb3)
            arr(32) = New SqlParameter("@Ma_cb4", obj.Ma_cb4)
            arr(33) = New SqlParameter("@Ho_ten_cb4", obj.Ho_ten_cb4)
            arr(34) = New SqlParameter("@Don_vi_cb4", obj.Don_vi_cb4)
            arr(35) = New SqlParameter("@SDT_cb4", obj.SDT_cb4)
            arr(36) = New SqlParameter("@Email_cb4", obj.Email_cb4)
            arr(37) = New SqlParameter("@ID_chuc_danh_cb4", obj.ID_chuc_danh_cb4)
            arr(38) = New SqlParameter("@Ngan_hang_cb4", obj.Ngan_hang_cb4)
            arr(39) = New SqlParameter("@So_tai_khoan_cb4", obj.So_tai_khoan_cb4)
            arr(40) = New SqlParameter("@Ma_so_thue_cb4", obj.Ma_so_thue_cb4)
            arr(41) = New SqlParameter("@Ma_cb5", obj.Ma_cb5)
            arr(42) = New SqlParameter("@Ho_ten_cb5", obj.Ho_ten_cb5)
            arr(43) = New SqlParameter("@Don_vi_cb5", obj.Don_vi_cb5)
            arr(44) = New SqlParameter("@SDT_cb5", obj.SDT_cb5)
            arr(45) = New SqlParameter("@Email_cb5", obj.Email_cb5)
            arr(46) = New SqlParameter("@ID_chuc_danh_cb5", obj.ID_chuc_danh_cb5)
            arr(47) = New SqlParameter("@Ngan_hang_cb5", obj.Ngan_hang_cb5)
            arr(48) = New SqlParameter("@So_tai_khoan_cb5", obj.So_tai_khoan_cb5)
            arr(49) = New SqlParameter("@Ma_so_thue_cb5", obj.Ma_so_thue_cb5)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_HoiDong_Insert", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends fifty-one parameters, arr(50): the key at index 0, then the insert's fifty in the same
    ''' order, each one place later. Slot k's block therefore starts at 6 + 9×(k−1), so Ma_cb3 is at
    ''' 6 + 18 = 24.
    ''' </summary>
    Public Function BaoVeDeCuong_HoiDong_Update(ByVal obj As TELVILIOBaoVeDeCuong_HoiDong) As Integer
        Try
            Dim arr(50) As SqlParameter
            ' This parameter has the same name as the one BaoVeDeCuong_DanhGia_DataAccess sends in
            ' its Insert and Update. The stored procedures can therefore tie DanhGia rows to this
            ' key.
            arr(0) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", obj.ID_y_tuong_hoi_dong_de_cuong)
            arr(1) = New SqlParameter("@ID_luan_an_y_tuong", obj.ID_luan_an_y_tuong)
            arr(2) = New SqlParameter("@Lan_bao_ve", obj.Lan_bao_ve)
            arr(3) = New SqlParameter("@So_quyet_dinh", obj.So_quyet_dinh)
            arr(4) = New SqlParameter("@Ngay_quyet_dinh", obj.Ngay_quyet_dinh)
            arr(5) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)
            arr(6) = New SqlParameter("@Ma_cb1", obj.Ma_cb1)
            arr(7) = New SqlParameter("@Ho_ten_cb1", obj.Ho_ten_cb1)
            arr(8) = New SqlParameter("@Don_vi_cb1", obj.Don_vi_cb1)
            arr(9) = New SqlParameter("@SDT_cb1", obj.SDT_cb1)
            arr(10) = New SqlParameter("@Email_cb1", obj.Email_cb1)
            arr(11) = New SqlParameter("@ID_chuc_danh_cb1", obj.ID_chuc_danh_cb1)
            arr(12) = New SqlParameter("@Ngan_hang_cb1", obj.Ngan_hang_cb1)
            arr(13) = New SqlParameter("@So_tai_khoan_cb1", obj.So_tai_khoan_cb1)
            arr(14) = New SqlParameter("@Ma_so_thue_cb1", obj.Ma_so_thue_cb1)
            arr(15) = New SqlParameter("@Ma_cb2", obj.Ma_cb2)
            arr(16) = New SqlParameter("@Ho_ten_cb2", obj.Ho_ten_cb2)
            arr(17) = New SqlParameter("@Don_vi_cb2", obj.Don_vi_cb2)
            arr(18) = New SqlParameter("@SDT_cb2", obj.SDT_cb2)
            arr(19) = New SqlParameter("@Email_cb2", obj.Email_cb2)
            arr(20) = New SqlParameter("@ID_chuc_danh_cb2", obj.ID_chuc_danh_cb2)
            arr(21) = New SqlParameter("@Ngan_hang_cb2", obj.Ngan_hang_cb2)
            arr(22) = New SqlParameter("@So_tai_khoan_cb2", obj.So_tai_khoan_cb2)
            arr(23) = New SqlParameter("@Ma_so_thue_cb2", obj.Ma_so_thue_cb2)
            arr(24) = New SqlParameter("@Ma_cb3", obj.Ma_cb3)
            arr(25) = New SqlParameter("@Ho_ten_cb3", obj.Ho_ten_cb3)
            arr(26) = New SqlParameter("@Don_vi_cb3", obj.Don_vi_cb3)
            arr(27) = New SqlParameter("@SDT_cb3", obj.SDT_cb3)
            arr(28) = New SqlParameter("@Email_cb3", obj.Email_cb3)
            arr(29) = New SqlParameter("@ID_chuc_danh_cb3", obj.ID_chuc_danh_cb3)
            arr(30) = New SqlParameter("@Ngan_hang_cb3", obj.Ngan_hang_cb3)
            arr(31) = New SqlParameter("@So_tai_khoan_cb3", obj.So_tai_khoan_cb3)
            arr(32) = New SqlParameter("@Ma_so_thue_cb3", obj.Ma_so_thue_cb3)
            arr(33) = New SqlParameter("@Ma_cb4", obj.Ma_cb4)
            arr(34) = New SqlParameter("@Ho_ten_cb4", obj.Ho_ten_cb4)
            arr(35) = New SqlParameter("@Don_vi_cb4", obj.Don_vi_cb4)
            arr(36) = New SqlParameter("@SDT_cb4", obj.SDT_cb4)
            arr(37) = New SqlParameter("@Email_cb4", obj.Email_cb4)
            arr(38) = New SqlParameter("@ID_chuc_danh_cb4", obj.ID_chuc_danh_cb4)
            arr(39) = New SqlParameter("@Ngan_hang_cb4", obj.Ngan_hang_cb4)
            arr(40) = New SqlParameter("@So_tai_khoan_cb4", obj.So_tai_khoan_cb4)
            arr(41) = New SqlParameter("@Ma_so_thue_cb4", obj.Ma_so_thue_cb4)
            arr(42) = New SqlParameter("@Ma_cb5", obj.Ma_cb5)
            arr(43) = New SqlParameter("@Ho_ten_cb5", obj.Ho_ten_cb5)
            arr(44) = New SqlParameter("@Don_vi_cb5", obj.Don_vi_cb5)
            arr(45) = New SqlParameter("@SDT_cb5", obj.SDT_cb5)
            arr(46) = New SqlParameter("@Email_cb5", obj.Email_cb5)
            arr(47) = New SqlParameter("@ID_chuc_danh_cb5", obj.ID_chuc_danh_cb5)
            arr(48) = New SqlParameter("@Ngan_hang_cb5", obj.Ngan_hang_cb5)
            arr(49) = New SqlParameter("@So_tai_khoan_cb5", obj.So_tai_khoan_cb5)
            arr(50) = New SqlParameter("@Ma_so_thue_cb5", obj.Ma_so_thue_cb5)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_HoiDong_Update", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' chỉ để phục vụ cho admin xoá bảng y tưởng nếu muốn update dữ liệu tại đây. Tuy nhiên khi cập nhật dữ liệu bên sinh viên thì bảng bảo vệ đề cương sẽ được tự động xoá
    ''' </summary>
    Public Function BaoVeDeCuong_HoiDong_Delete(ByVal ID_y_tuong_hoi_dong_de_cuong As Integer) As Integer
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", ID_y_tuong_hoi_dong_de_cuong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_HoiDong_Delete", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function BaoVeDeCuong_HoiDong_Load(ByVal ID_y_tuong_hoi_dong_de_cuong As Integer) As DataTable
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", ID_y_tuong_hoi_dong_de_cuong)
            Return Connect.SelectTableSP("NCS_BaoVeDeCuong_HoiDong_Load", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function BaoVeDeCuong_HoiDong_Load_TheoSinhVien(ByVal ID_sv As Integer) As DataTable
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("NCS_BaoVeDeCuong_HoiDong_Load_TheoSinhVien", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Kin Hội đồng"
    ''' <summary>
    ''' Sends fifteen parameters, arr(14): the five header values, then only Ma and ID_chuc_danh per
    ''' slot, two places each. Slot k starts at 5 + 2×(k−1), so Ma_cb3 is at 5 + 4 = 9. Ho_ten,
    ''' Don_vi, SDT, Email, Ngan_hang, So_tai_khoan and Ma_so_thue are not read here.
    ''' </summary>
    Public Function BaoVeDeCuong_HoiDongKin_Insert(ByVal obj As TELVILIOBaoVeDeCuong_HoiDong) As Integer
        Try
            Dim arr(14) As SqlParameter
            arr(0) = New SqlParameter("@ID_luan_an_y_tuong", obj.ID_luan_an_y_tuong)
            arr(1) = New SqlParameter("@Lan_bao_ve", obj.Lan_bao_ve)
            arr(2) = New SqlParameter("@So_quyet_dinh", obj.So_quyet_dinh)
            arr(3) = New SqlParameter("@Ngay_quyet_dinh", obj.Ngay_quyet_dinh)
            arr(4) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)
            arr(5) = New SqlParameter("@Ma_cb1", obj.Ma_cb1)
            arr(6) = New SqlParameter("@ID_chuc_danh_cb1", obj.ID_chuc_danh_cb1)
            arr(7) = New SqlParameter("@Ma_cb2", obj.Ma_cb2)
            arr(8) = New SqlParameter("@ID_chuc_danh_cb2", obj.ID_chuc_danh_cb2)
            arr(9) = New SqlParameter("@Ma_cb3", obj.Ma_cb3)
            arr(10) = New SqlParameter("@ID_chuc_danh_cb3", obj.ID_chuc_danh_cb3)
            arr(11) = New SqlParameter("@Ma_cb4", obj.Ma_cb4)
            arr(12) = New SqlParameter("@ID_chuc_danh_cb4", obj.ID_chuc_danh_cb4)
            arr(13) = New SqlParameter("@Ma_cb5", obj.Ma_cb5)
            arr(14) = New SqlParameter("@ID_chuc_danh_cb5", obj.ID_chuc_danh_cb5)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_HoiDongKin_Insert", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends sixteen parameters, arr(15): the key at index 0, then the Kin insert's fifteen each
    ''' moved one place later. Ma_cb3 therefore lands at 6 + 4 = 10.
    ''' </summary>
    Public Function BaoVeDeCuong_HoiDongKin_Update(ByVal obj As TELVILIOBaoVeDeCuong_HoiDong) As Integer
        Try
            Dim arr(15) As SqlParameter
            arr(0) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", obj.ID_y_tuong_hoi_dong_de_cuong)
            arr(1) = New SqlParameter("@ID_luan_an_y_tuong", obj.ID_luan_an_y_tuong)
            arr(2) = New SqlParameter("@Lan_bao_ve", obj.Lan_bao_ve)
            arr(3) = New SqlParameter("@So_quyet_dinh", obj.So_quyet_dinh)
            arr(4) = New SqlParameter("@Ngay_quyet_dinh", obj.Ngay_quyet_dinh)
            arr(5) = New SqlParameter("@File_dinh_kem", obj.File_dinh_kem)
            arr(6) = New SqlParameter("@Ma_cb1", obj.Ma_cb1)
            arr(7) = New SqlParameter("@ID_chuc_danh_cb1", obj.ID_chuc_danh_cb1)
            arr(8) = New SqlParameter("@Ma_cb2", obj.Ma_cb2)
            arr(9) = New SqlParameter("@ID_chuc_danh_cb2", obj.ID_chuc_danh_cb2)
            arr(10) = New SqlParameter("@Ma_cb3", obj.Ma_cb3)
            arr(11) = New SqlParameter("@ID_chuc_danh_cb3", obj.ID_chuc_danh_cb3)
            arr(12) = New SqlParameter("@Ma_cb4", obj.Ma_cb4)
            arr(13) = New SqlParameter("@ID_chuc_danh_cb4", obj.ID_chuc_danh_cb4)
            arr(14) = New SqlParameter("@Ma_cb5", obj.Ma_cb5)
            arr(15) = New SqlParameter("@ID_chuc_danh_cb5", obj.ID_chuc_danh_cb5)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_HoiDongKin_Update", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lưu ý khi sinh viên sửa bảng y tưởng. Lần bảo vệ sẽ được đánh giải lại từ đầu nên lần bảo vệ được cập nhật lại bằng 0
    ''' </summary>
    Public Function BaoVeDeCuong_HoiDongKin_Load_TheoSinhVien(ByVal ID_sv As Integer) As DataTable
        Try
            Dim arr(0) As SqlParameter
            ' Sends the same @ID_sv parameter as BaoVeDeCuong_HoiDong_Load_TheoSinhVien; the two
            ' differ only in the stored procedure called.
            arr(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("NCS_BaoVeDeCuong_HoiDongKin_Load_TheoSinhVien", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function BaoVeDeCuong_HoiDongKin_Delete(ByVal ID_y_tuong_hoi_dong_de_cuong As Integer) As Integer
        Try
            Dim arr(0) As SqlParameter
            arr(0) = New SqlParameter("@ID_y_tuong_hoi_dong_de_cuong", ID_y_tuong_hoi_dong_de_cuong)
            Return Connect.ExecuteSP("NCS_BaoVeDeCuong_HoiDongKin_Delete", arr)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
