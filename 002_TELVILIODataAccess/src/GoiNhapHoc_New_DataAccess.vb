' Calls the stored procedures behind GoiNhapHoc. These cover list loads filtered by Nam_nhap_hoc
' and Id_he, lookups of GiayTo types and of one student's HoSoNop rows, and writes. The writes add
' or remove a student in a class, update intake fields, and insert, update or delete HoSoNop rows.
' Every method builds a SqlParameter array, passes it to Connect.SelectTableSP or
' Connect.ExecuteSP and rethrows failures, so the class holds no state. Each call goes to Connect
' on its own. A caller pairing CheckExist_HoSoNop with Insert_HoSoNop or Update_HoSoNop, or
' Insert_DanhSach with Delete_DanhSach, must order those calls itself.
Imports TELVILIOConnect
Imports System.Data.SqlClient
Imports System.Data
Imports TELVILIO.Objects
Public Class GoiNhapHoc_New_DataAccess
    ''' <summary>
    ''' Nam_nhap_hoc is an Integer here, while the other list loads take it as a String, so
    ''' SqlParameter infers a different SQL type for the same name.
    ''' </summary>
    Public Function Load_DanhSach_NhapHoc(ByVal Nam_nhap_hoc As Integer) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_DanhSach_NhapHoc_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Load_GiayTo_InGiayBao and Load_KhoanNop_InGiayBao take the same Nam_nhap_hoc and Id_he pair.
    ''' Passing identical values to all three keeps their tables aligned.
    ''' </summary>
    Public Function Load_DanhSach_InGiayBao(ByVal Nam_nhap_hoc As String, ByVal Id_he As Integer) As DataTable
        Try
            Dim Params(1) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Params(1) = New SqlParameter("@Id_he", Id_he)
            Return Connect.SelectTableSP("STU_Load_DanhSach_InGiayBaoTrungTuyen", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The three TuyChonIn loads differ only in procedure name. Unlike the rest, these names have
    ''' no STU_ prefix, so they must match the database exactly.
    ''' </summary>
    Public Function Load_DanhSach_TuyChonIn_SDT(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("Load_DanhSach_TuyChonIn_SDT", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSach_TuyChonIn_Email(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("Load_DanhSach_TuyChonIn_Email", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSach_TuyChonIn_Facebook(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("Load_DanhSach_TuyChonIn_Facebook", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' NoiTinh and NgoaiTinh receive the same single year parameter; any split between the two
    ''' lists is made by the procedure, not here.
    ''' </summary>
    Public Function Load_DanhSach_NhapHoc_NoiTinh(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_DanhSach_NhapHoc_NoiTinh", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSach_NhapHoc_NgoaiTinh(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_DanhSach_NhapHoc_NgoaiTinh", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes no parameters; the procedure name, including its doubled Load_Load, must match the
    ''' database exactly.
    ''' </summary>
    Public Function Load_CacLoai_GiayTo() As DataTable
        Try
            Return Connect.SelectTableSP("STU_Load_Load_CacLoai_GiayTo_GNH")
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Keyed on the integer ID_sv, the same key that CheckExist_HoSoNop and both Delete_HoSoNop
    ''' overloads use.
    ''' </summary>
    Public Function Load_GiayToNop_TheoSV(ByVal ID_sv As Integer) As DataTable
        Try
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("STU_Load_GiayToNop_TheoSV_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' ID_sv arrives as a String while ID_lop is an Integer, so SqlParameter infers a string type
    ''' for the first.
    ''' </summary>
    Public Function Update_DanhSach_NhapHoc(ByVal ID_sv As String, ByVal ID_lop As Integer) As Integer
        Try
            Dim Params(1) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Params(1) = New SqlParameter("@ID_lop", ID_lop)
            Return Connect.ExecuteSP("STU_Update_DanhSach_NhapHoc_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_DanhSach(ByVal obj As TELVILIO.Objects.TELVILIODanhSach) As Integer
        Try
            ' Only ID_sv, ID_lop and Mat_khau come from obj. Active is fixed to True, and
            ' Da_tot_nghiep and Ngoai_ngan_sach to False, so other starting values need a later
            ' update.
            Dim Params(5) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", obj.ID_sv)
            Params(1) = New SqlParameter("@ID_lop", obj.ID_lop)
            Params(2) = New SqlParameter("@Mat_khau", obj.Mat_khau)
            Params(3) = New SqlParameter("@Active", True)
            Params(4) = New SqlParameter("@Da_tot_nghiep", False)
            Params(5) = New SqlParameter("@Ngoai_ngan_sach", False)
            Return Connect.ExecuteSP("STU_DanhSach_Insert_GNH", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function

    'cap nhat thong tin goi nhap hoc
    Public Sub Update_GoiNhapHoc(ByVal objNhapHoc As TELVILIO.Objects.TELVILIOGoiNhapHoc, ByVal Id_sv As Integer)
        Try
            ' There are seventeen parameters, indices 0 to 16. ID_sv is read from objNhapHoc, not
            ' from the Id_sv argument, so the object must already carry the student's id.
            Dim Params(16) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", objNhapHoc.ID_sv)
            Params(1) = New SqlParameter("@Dang_ky_hoc", objNhapHoc.Dang_ky_hoc)
            Params(2) = New SqlParameter("@Id_gioi_tinh", objNhapHoc.ID_gioi_tinh)
            Params(3) = New SqlParameter("@SBD", objNhapHoc.SBD)
            Params(4) = New SqlParameter("@Ho_ten", objNhapHoc.Ho_ten)
            ' New Date equals Date.MinValue (1 January 0001, midnight), the value of an unset
            ' Date. Such a value is sent as DBNull instead, so a record with no birth date stores
            ' NULL rather than a year-0001 date.
            If objNhapHoc.Ngay_sinh = New Date Then
                Params(5) = New SqlParameter("@Ngay_sinh", DBNull.Value)
            Else
                Params(5) = New SqlParameter("@Ngay_sinh", objNhapHoc.Ngay_sinh)
            End If

            Params(6) = New SqlParameter("@Tong_diem", objNhapHoc.Tong_diem)
            Params(7) = New SqlParameter("@Khoi_thi", objNhapHoc.Khoi_thi)
            Params(8) = New SqlParameter("@Nganh_tuyen_sinh", objNhapHoc.Nganh_tuyen_sinh)
            Params(9) = New SqlParameter("@UserID_tiep_nhan", objNhapHoc.UserID_tiep_nhan)
            Params(10) = New SqlParameter("@UserName_tiep_nhan", objNhapHoc.UserName_tiep_nhan)
            ' Same unset-date rule as Ngay_sinh: Date.MinValue becomes DBNull.
            If objNhapHoc.Ngay_nhap_hoc = New Date Then
                Params(11) = New SqlParameter("@Ngay_nhap_hoc", DBNull.Value)
            Else
                Params(11) = New SqlParameter("@Ngay_nhap_hoc", objNhapHoc.Ngay_nhap_hoc)
            End If
            Params(12) = New SqlParameter("@Lop", objNhapHoc.Lop)
            Params(13) = New SqlParameter("@Nam_nhap_hoc", objNhapHoc.Nam_nhap_hoc)
            Params(14) = New SqlParameter("@Da_nhap_truong", objNhapHoc.Da_nhap_truong)
            Params(15) = New SqlParameter("@SV_ngoai_tinh", objNhapHoc.SV_ngoai_tinh)
            Params(16) = New SqlParameter("@ID_he", objNhapHoc.ID_he)
            ' The Integer from ExecuteSP is discarded because this is a Sub; failures still reach
            ' the caller as exceptions.
            Connect.ExecuteSP("STU_Update_GoiNhapHoc_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Function CheckExist_HoSoNop(ByVal ID_sv As Integer, ByVal ID_giay_to As Integer) As Boolean
        Try
            Dim params(1) As SqlParameter
            params(0) = New SqlParameter("@ID_sv", ID_sv)
            params(1) = New SqlParameter("@ID_giay_to", ID_giay_to)
            ' Returns True when the procedure yields one or more rows for the ID_sv and ID_giay_to
            ' pair, and False for an empty table. A caller can use this to choose between
            ' Insert_HoSoNop and Update_HoSoNop.
            If Connect.SelectTableSP("STU_HoSoNop_CheckExist_GNH", params).Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_HoSoNop(ByVal obj As TELVILIO.Objects.TELVILIOHoSoNop) As Integer
        Try
            ' Sends the same eight fields as Update_HoSoNop, in a different array order, with
            ' ID_sv placed last.
            Dim Params(7) As SqlParameter
            Params(0) = New SqlParameter("@ID_giay_to", obj.ID_giay_to)
            Params(1) = New SqlParameter("@Ghi_chu_nop", obj.Ghi_chu_nop)
            Params(2) = New SqlParameter("@Ghi_chu_tra", obj.Ghi_chu_tra)
            Params(3) = New SqlParameter("@Da_tra", obj.Da_tra)
            ' An unset Ngay_tra (Date.MinValue) is sent as DBNull, so no placeholder date is
            ' stored.
            If obj.Ngay_tra = New Date Then
                Params(4) = New SqlParameter("@Ngay_tra", DBNull.Value)
            Else
                Params(4) = New SqlParameter("@Ngay_tra", obj.Ngay_tra)
            End If

            Params(5) = New SqlParameter("@Ban_chinh", obj.Ban_chinh)
            Params(6) = New SqlParameter("@Ban_sao", obj.Ban_sao)
            Params(7) = New SqlParameter("@ID_sv", obj.ID_sv)
            Return Connect.ExecuteSP("STU_HoSoNop_Insert_GNH", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function
    Public Function Update_HoSoNop(ByVal obj As TELVILIO.Objects.TELVILIOHoSoNop) As Integer
        Try
            ' Identifies the row by ID_sv plus ID_giay_to, the same pair that CheckExist_HoSoNop
            ' and the two-argument Delete_HoSoNop take.
            Dim Params(7) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", obj.ID_sv)
            Params(1) = New SqlParameter("@ID_giay_to", obj.ID_giay_to)
            Params(2) = New SqlParameter("@Ghi_chu_nop", obj.Ghi_chu_nop)
            Params(3) = New SqlParameter("@Ghi_chu_tra", obj.Ghi_chu_tra)
            Params(4) = New SqlParameter("@Da_tra", obj.Da_tra)
            If obj.Ngay_tra = New Date Then
                Params(5) = New SqlParameter("@Ngay_tra", DBNull.Value)
            Else
                Params(5) = New SqlParameter("@Ngay_tra", obj.Ngay_tra)
            End If

            Params(6) = New SqlParameter("@Ban_chinh", obj.Ban_chinh)
            Params(7) = New SqlParameter("@Ban_sao", obj.Ban_sao)
            Return Connect.ExecuteSP("STU_HoSoNop_Update_GNH", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function
    Public Function Delete_HoSoNop(ByVal ID_sv As Integer, ByVal ID_giay_to As Integer) As Integer
        Try
            ' Removes one student's entry for one GiayTo; the one-argument overload below calls a
            ' different procedure.
            Dim Params(1) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Params(1) = New SqlParameter("@ID_giay_to", ID_giay_to)
            Return Connect.ExecuteSP("STU_HoSoNop_Delete_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Delete_HoSoNop(ByVal ID_sv As Integer) As Integer
        Try
            ' This overload is keyed only on ID_sv and calls STU_HoSoNopSV_Delete_GNH, which is
            ' separate from the two-key delete.
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.ExecuteSP("STU_HoSoNopSV_Delete_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Delete_DanhSach(ByVal ID_sv As Integer, ByVal ID_lop As Integer) As Integer
        Try
            ' Uses the same ID_sv and ID_lop pair that Insert_DanhSach writes, so it targets the
            ' membership that method creates.
            Dim Params(1) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Params(1) = New SqlParameter("@ID_lop", ID_lop)
            Return Connect.ExecuteSP("STU_DanhSach_Delete_GNH", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function

    Public Sub DeleteSinhVienDangKyHoc(ByVal ID_sv As Integer)
        Try
            ' This is a Sub, so no count comes back; only an exception signals failure.
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Connect.ExecuteSP("STU_HoSoSinhVien_Delete_GNH", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Sub
    Public Sub UpdateDangKyHoc(ByVal objNhapHoc As TELVILIO.Objects.TELVILIOGoiNhapHoc, ByVal Id_sv As Integer)
        Try
            ' Sends six of the fields that Update_GoiNhapHoc sends, to a different procedure.
            ' ID_sv again comes from objNhapHoc, not from the Id_sv argument.
            Dim Params(5) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", objNhapHoc.ID_sv)
            Params(1) = New SqlParameter("@Dang_ky_hoc", objNhapHoc.Dang_ky_hoc)
            Params(2) = New SqlParameter("@Da_nhap_truong", objNhapHoc.Da_nhap_truong)
            Params(3) = New SqlParameter("@UserID_tiep_nhan", objNhapHoc.UserID_tiep_nhan)
            Params(4) = New SqlParameter("@UserName_tiep_nhan", objNhapHoc.UserName_tiep_nhan)
            Params(5) = New SqlParameter("@Lop", objNhapHoc.Lop)
            Connect.ExecuteSP("STU_Update_NhapHoc_GNH", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Sub
    Public Function Load_SoSV_Lop(ByVal Id_lop As Integer) As DataTable
        Try
            ' Keyed by the integer Id_lop, whereas Load_SoSV_DaNhapLop identifies the class by its
            ' Lop string plus the year.
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@Id_lop", Id_lop)
            Return Connect.SelectTableSP("STU_Load_SoSV_Lop_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_SoSV_DaNhapLop(ByVal Lop As String, ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim Params(1) As SqlParameter
            Params(0) = New SqlParameter("@Lop", Lop)
            Params(1) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_SoSV_DaNhapLop_GNH", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function InPhieu_NhapTruong(ByVal ID_sv As String) As DataTable
        Try
            ' ID_sv is a String here, as in Update_DanhSach_NhapHoc and
            ' STU_HoSoSinhVien_SelectOne.
            Dim Params(0) As SqlParameter
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("STU_InPhieu_NhapTruong_GNH", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function
    Public Function Load_GiayTo_InGiayBao(ByVal Nam_nhap_hoc As String, ByVal Id_he As Integer) As DataTable
        Try
            ' Uses the same two filters as Load_DanhSach_InGiayBao and Load_KhoanNop_InGiayBao.
            Dim Params(1) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Params(1) = New SqlParameter("@Id_he", Id_he)
            Return Connect.SelectTableSP("STU_Load_GiayTo_InGiayBaoTrungTuyen", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_KhoanNop_InGiayBao(ByVal Nam_nhap_hoc As String, ByVal Id_he As Integer) As DataTable
        Try
            ' Uses the same Nam_nhap_hoc and Id_he pair as the other InGiayBao loads.
            Dim Params(1) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Params(1) = New SqlParameter("@Id_he", Id_he)
            Return Connect.SelectTableSP("STU_Load_KhoanNop_InGiayBaoTrungTuyen", Params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Load_TK_SinhVienDangKy_TheoNganh(ByVal Nam_nhap_hoc As String, Optional ByVal Tu_ngay As Date = Nothing, Optional ByVal Den_ngay As Date = Nothing) As DataTable
        Try
            Dim Params(2) As SqlParameter
            Params(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            ' An omitted date defaults to Nothing, which for Date is Date.MinValue, so calling
            ' with only Nam_nhap_hoc sends DBNull for both bounds. An explicit Date.MinValue is
            ' treated the same way. CObj boxes the date so both branches of If share the Object
            ' type.
            Params(1) = New SqlParameter("@Tu_ngay", If(Tu_ngay = Nothing, DBNull.Value, CObj(Tu_ngay)))
            Params(2) = New SqlParameter("@Den_ngay", If(Den_ngay = Nothing, DBNull.Value, CObj(Den_ngay)))
            Return Connect.SelectTableSP("STU_TK_SinhVienDangKy_TheoNganh", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function
    Public Function STU_HoSoSinhVien_SelectOne(ByVal ID_sv As String) As DataTable
        Try
            Dim Params(0) As SqlParameter
            ' Returns the DataTable from the procedure unchanged; the key is passed as a String.
            Params(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("STU_HoSoSinhVien_SelectOne", Params)
        Catch ex As Exception : Throw ex
        End Try
    End Function
End Class
