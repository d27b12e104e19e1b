' Data access for an enrolment intake workflow: each public method copies its arguments or object
' fields into a SqlParameter array, names a stored procedure, and hands both to the shared Connect
' helper. Reads return the DataTable from Connect.SelectTableSP, and writes return whatever
' Connect.ExecuteSP returns, or discard it in the Sub methods. The class holds no state, so
' methods can be called in any order. The caller decides the sequence, for example calling
' CheckExist_HoSoNop before choosing Insert_HoSoNop or Update_HoSoNop. Every catch rethrows, so a
' database error always reaches the caller and no method returns a fallback value.
Imports System.Data.OracleClient
Imports System.Data.SqlClient
Imports TELVILIOConnect
Imports TELVILIO.Objects

''' <summary>
''' Has no fields or constructor logic, so any instance behaves the same as any other and can be
''' created per call.
''' </summary>
Public Class GoiNhapHoc_New_DAL

    ''' <summary>
    ''' Nam_nhap_hoc is an Integer here but a String in most other methods. SqlParameter(name,
    ''' value) infers the SQL type from the .NET value, so 2023 goes as an integer while "2023" goes
    ''' as a string.
    ''' </summary>
    Public Function Load_DanhSach_NhapHoc(ByVal Nam_nhap_hoc As Integer) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_DanhSach_NhapHoc_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Takes the same (Nam_nhap_hoc, Id_he) pair as Load_GiayTo_InGiayBao and
    ''' Load_KhoanNop_InGiayBao near the end of the class, so a caller can pass identical values to
    ''' all three.
    ''' </summary>
    Public Function Load_DanhSach_InGiayBao(ByVal Nam_nhap_hoc As String, ByVal Id_he As Integer) As DataTable
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            param(1) = New SqlParameter("@Id_he", Id_he)
            Return Connect.SelectTableSP("STU_Load_DanhSach_InGiayBaoTrungTuyen", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Both filters are passed through unchanged; any special meaning of a value such as 0 for
    ''' Id_phong_ktx depends on the procedure, not this code.
    ''' </summary>
    Public Function Load_DanhSach_PhongKTX(ByVal Nam_hoc As String, ByVal Id_phong_ktx As Integer) As DataTable
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@Nam_hoc", Nam_hoc)
            param(1) = New SqlParameter("@Id_phong_ktx", Id_phong_ktx)
            Return Connect.SelectTableSP("STU_DanhSachPhongKTX_Load_List", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This method and the next two differ only in the procedure name, and each sends a single
    ''' string year parameter.
    ''' </summary>
    Public Function Load_DanhSach_TuyChonIn_SDT(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("Load_DanhSach_TuyChonIn_SDT", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSach_TuyChonIn_Email(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("Load_DanhSach_TuyChonIn_Email", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSach_TuyChonIn_Facebook(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("Load_DanhSach_TuyChonIn_Facebook", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Paired with Load_DanhSach_NhapHoc_NgoaiTinh below: the same argument and shape, calling a
    ''' different procedure.
    ''' </summary>
    Public Function Load_DanhSach_NhapHoc_NoiTinh(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_DanhSach_NhapHoc_NoiTinh", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Load_DanhSach_NhapHoc_NgoaiTinh(ByVal Nam_nhap_hoc As String) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_DanhSach_NhapHoc_NgoaiTinh", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Uses the SelectTableSP overload that takes no parameter array.
    ''' </summary>
    Public Function Load_CacLoai_GiayTo() As DataTable
        Try
            Return Connect.SelectTableSP("STU_Load_Load_CacLoai_GiayTo_GNH")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the paper records for one student id; the same ID_sv is the key used by the Hồ sơ
    ''' nộp region below.
    ''' </summary>
    Public Function Load_GiayToNop_TheoSV(ByVal ID_sv As Integer) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("STU_Load_GiayToNop_TheoSV_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ID_sv is declared as String here, while Insert_DanhSach and Delete_DanhSach send it from an
    ''' Integer, so this parameter is built as a string value.
    ''' </summary>
    Public Function Update_DanhSach_NhapHoc(ByVal ID_sv As String, ByVal ID_lop As Integer) As Integer
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlParameter("@ID_lop", ID_lop)
            Return Connect.ExecuteSP("STU_Update_DanhSach_NhapHoc_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Update_DanhSachSinhVienKTX(ByVal ID_DS As Integer, ByVal ID_SV As Integer, ByVal objKTX As PhongKyTucXa) As Integer
        Try
            Dim param(11) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_SV)
            param(1) = New SqlParameter("@ID_DS", ID_DS)
            param(2) = New SqlParameter("@ID_phong_ktx", objKTX.ID_phong_ktx)
            param(3) = New SqlParameter("@Nam_hoc", objKTX.Nam_hoc)
            param(4) = New SqlParameter("@Ghi_Chu", objKTX.Ghi_chu)
            param(5) = New SqlParameter("@Ky", objKTX.Hoc_ky)
            ' A Date left at its default value is 1 January of year 1, so Year = 1 marks an unset
            ' date, which is sent as NULL. For example, a PhongKyTucXa whose Ngay_tra_phong was
            ' never assigned gives @Ngay_tra_phong = NULL. Any real date in year 1 would be
            ' treated the same way.
            If objKTX.Ngay_nhap_phong.Year <> 1 Then
                param(6) = New SqlParameter("@Ngay_nhap_phong", objKTX.Ngay_nhap_phong)
            Else
                param(6) = New SqlParameter("@Ngay_nhap_phong", DBNull.Value)
            End If
            If objKTX.Ngay_tra_phong.Year <> 1 Then
                param(7) = New SqlParameter("@Ngay_tra_phong", objKTX.Ngay_tra_phong)
            Else
                param(7) = New SqlParameter("@Ngay_tra_phong", DBNull.Value)
            End If

            param(8) = New SqlParameter("@Ghi_chu_nhap_phong", objKTX.Ghi_chu_nhap_phong)
            param(9) = New SqlParameter("@Ghi_chu_tra_phong", objKTX.Ghi_chu_tra_phong)
            param(10) = New SqlParameter("@Dang_o_KTX", objKTX.Dang_o_KTX)
            param(11) = New SqlParameter("@So_thang_da_o", objKTX.So_thang_da_o)
            Return Connect.ExecuteSP("STU_DanhSachSinhVienKTX_UPD", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_DanhSachSinhVienKTX(ByVal objKTX As PhongKyTucXa, ByVal ID_SV As Integer, ByVal Ho_ten As String, ByVal Lop As String) As Integer
        Try
            Dim param(12) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_SV)
            ' ID_DS is fixed at 0 on insert; only the update path passes a caller-supplied ID_DS.
            param(1) = New SqlParameter("@ID_DS", 0)
            param(2) = New SqlParameter("@ID_phong_ktx", objKTX.ID_phong_ktx)
            param(3) = New SqlParameter("@Nam_hoc", objKTX.Nam_hoc)
            param(4) = New SqlParameter("@Ghi_Chu", objKTX.Ghi_chu)
            param(5) = New SqlParameter("@Ky", objKTX.Hoc_ky)
            ' Same year-1 test as the update, so unset room dates reach the insert procedure as
            ' NULL.
            If objKTX.Ngay_nhap_phong.Year <> 1 Then
                param(6) = New SqlParameter("@Ngay_nhap_phong", objKTX.Ngay_nhap_phong)
            Else
                param(6) = New SqlParameter("@Ngay_nhap_phong", DBNull.Value)
            End If
            If objKTX.Ngay_tra_phong.Year <> 1 Then
                param(7) = New SqlParameter("@Ngay_tra_phong", objKTX.Ngay_tra_phong)
            Else
                param(7) = New SqlParameter("@Ngay_tra_phong", DBNull.Value)
            End If
            param(8) = New SqlParameter("@Ghi_chu_nhap_phong", objKTX.Ghi_chu_nhap_phong)
            param(9) = New SqlParameter("@Ghi_chu_tra_phong", objKTX.Ghi_chu_tra_phong)
            param(10) = New SqlParameter("@Ho_ten", Ho_ten)
            param(11) = New SqlParameter("@Lop", Lop)
            param(12) = New SqlParameter("@So_thang_da_o", objKTX.So_thang_da_o)
            Return Connect.ExecuteSP("STU_DanhSachSinhVienKTX_INS", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only ID_sv, ID_lop and Mat_khau come from obj. The three flags below are constants, so every
    ''' row created here is sent as Active = True, Da_tot_nghiep = False and Ngoai_ngan_sach =
    ''' False, whatever obj holds.
    ''' </summary>
    Public Function Insert_DanhSach(ByVal obj As TELVILIODanhSach) As Integer
        Try
            Dim param(5) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", obj.ID_sv)
            param(1) = New SqlParameter("@ID_lop", obj.ID_lop)
            param(2) = New SqlParameter("@Mat_khau", obj.Mat_khau)
            param(3) = New SqlParameter("@Active", True)
            param(4) = New SqlParameter("@Da_tot_nghiep", False)
            param(5) = New SqlParameter("@Ngoai_ngan_sach", False)
            Return Connect.ExecuteSP("STU_DanhSach_Insert_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub Update_GoiNhapHoc(ByVal objNhapHoc As GoiNhapHoc, ByVal Id_sv As Integer)
        Try
            Dim param(16) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", objNhapHoc.ID_sv)
            param(1) = New SqlParameter("@Dang_ky_hoc", objNhapHoc.Dang_ky_hoc)
            param(2) = New SqlParameter("@Id_gioi_tinh", objNhapHoc.ID_gioi_tinh)
            param(3) = New SqlParameter("@SBD", objNhapHoc.SBD)
            param(4) = New SqlParameter("@Ho_ten", objNhapHoc.Ho_ten)
            ' In VB, comparing with Nothing tests against the type's default value, so a default
            ' Ngay_sinh is sent as NULL instead of that default.
            If (objNhapHoc.Ngay_sinh = Nothing) Then
                param(5) = New SqlParameter("@Ngay_sinh", DBNull.Value)
            Else : param(5) = New SqlParameter("@Ngay_sinh", objNhapHoc.Ngay_sinh)
            End If
            param(6) = New SqlParameter("@Tong_diem", objNhapHoc.Tong_diem)
            param(7) = New SqlParameter("@Khoi_thi", objNhapHoc.Khoi_thi)
            param(8) = New SqlParameter("@Nganh_tuyen_sinh", objNhapHoc.Nganh_tuyen_sinh)
            param(9) = New SqlParameter("@UserID_tiep_nhan", objNhapHoc.UserID_tiep_nhan)
            param(10) = New SqlParameter("@UserName_tiep_nhan", objNhapHoc.UserName_tiep_nhan)
            ' Same default-to-NULL rule for Ngay_nhap_hoc.
            If (objNhapHoc.Ngay_nhap_hoc = Nothing) Then
                param(11) = New SqlParameter("@Ngay_nhap_hoc", DBNull.Value)
            Else : param(11) = New SqlParameter("@Ngay_nhap_hoc", objNhapHoc.Ngay_nhap_hoc)
            End If
            param(12) = New SqlParameter("@Lop", objNhapHoc.Lop)
            param(13) = New SqlParameter("@Nam_nhap_hoc", objNhapHoc.Nam_nhap_hoc)
            param(14) = New SqlParameter("@Da_nhap_truong", objNhapHoc.Da_nhap_truong)
            param(15) = New SqlParameter("@SV_ngoai_tinh", objNhapHoc.SV_ngoai_tinh)
            param(16) = New SqlParameter("@ID_he", objNhapHoc.ID_he)
            ' Sends seventeen parameters, indices 0 to 16. The ExecuteSP result is not returned,
            ' because this is a Sub.
            Connect.ExecuteSP("STU_Update_GoiNhapHoc_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "Hồ sơ nộp"
    ''' <summary>
    ''' Returns True when the procedure yields at least one row for the (ID_sv, ID_giay_to) pair,
    ''' and False for zero rows. Update_HoSoNop and the two-argument Delete_HoSoNop use that same
    ''' pair to identify a record.
    ''' </summary>
    Public Function CheckExist_HoSoNop(ByVal ID_sv As Integer, ByVal ID_giay_to As Integer) As Boolean
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlParameter("@ID_giay_to", ID_giay_to)
            Dim dtb As DataTable = Connect.SelectTableSP("STU_HoSoNop_CheckExist_GNH", param)
            If dtb.Rows.Count > 0 Then
                Return True
            Else : Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Insert_HoSoNop(ByVal obj As TELVILIOHoSoNop) As Integer
        Try
            Dim param(7) As SqlParameter
            param(0) = New SqlParameter("@ID_giay_to", obj.ID_giay_to)
            param(1) = New SqlParameter("@Ghi_chu_nop", obj.Ghi_chu_nop)
            param(2) = New SqlParameter("@Ghi_chu_tra", obj.Ghi_chu_tra)
            param(3) = New SqlParameter("@Da_tra", obj.Da_tra)
            ' A default Ngay_tra is sent as NULL rather than as the type's default value.
            If (obj.Ngay_tra = Nothing) Then
                param(4) = New SqlParameter("@Ngay_tra", DBNull.Value)
            Else : param(4) = New SqlParameter("@Ngay_tra", obj.Ngay_tra)
            End If
            param(5) = New SqlParameter("@Ban_chinh", obj.Ban_chinh)
            param(6) = New SqlParameter("@Ban_sao", obj.Ban_sao)
            param(7) = New SqlParameter("@ID_sv", obj.ID_sv)

            Return Connect.ExecuteSP("STU_HoSoNop_Insert_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Identifies the record by obj.ID_sv and obj.ID_giay_to. The remaining six values come from
    ''' the same object as in Insert_HoSoNop.
    ''' </summary>
    Public Function Update_HoSoNop(ByVal obj As TELVILIOHoSoNop) As Integer
        Try
            Dim param(7) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", obj.ID_sv)
            param(1) = New SqlParameter("@ID_giay_to", obj.ID_giay_to)
            param(2) = New SqlParameter("@Ghi_chu_nop", obj.Ghi_chu_nop)
            param(3) = New SqlParameter("@Ghi_chu_tra", obj.Ghi_chu_tra)
            param(4) = New SqlParameter("@Da_tra", obj.Da_tra)
            ' Same default-to-NULL handling of Ngay_tra as the insert.
            If (obj.Ngay_tra = Nothing) Then
                param(5) = New SqlParameter("@Ngay_tra", DBNull.Value)
            Else : param(5) = New SqlParameter("@Ngay_tra", obj.Ngay_tra)
            End If
            param(6) = New SqlParameter("@Ban_chinh", obj.Ban_chinh)
            param(7) = New SqlParameter("@Ban_sao", obj.Ban_sao)

            Return Connect.ExecuteSP("STU_HoSoNop_Update_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This two-argument overload removes one (ID_sv, ID_giay_to) entry through
    ''' STU_HoSoNop_Delete_GNH.
    ''' </summary>
    Public Function Delete_HoSoNop(ByVal ID_sv As Integer, ByVal ID_giay_to As Integer) As Integer
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlParameter("@ID_giay_to", ID_giay_to)

            Return Connect.ExecuteSP("STU_HoSoNop_Delete_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This one-argument overload calls a different procedure, STU_HoSoNopSV_Delete_GNH, keyed only
    ''' by ID_sv. VB chooses between the overloads by argument count, so leaving out ID_giay_to
    ''' changes which procedure runs.
    ''' </summary>
    Public Function Delete_HoSoNop(ByVal ID_sv As Integer) As Integer
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.ExecuteSP("STU_HoSoNopSV_Delete_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Uses the same (ID_sv, ID_lop) pair that Insert_DanhSach sends.
    ''' </summary>
    Public Function Delete_DanhSach(ByVal ID_sv As Integer, ByVal ID_lop As Integer) As Integer
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlParameter("@ID_lop", ID_lop)
            Return Connect.ExecuteSP("STU_DanhSach_Delete_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Calls STU_HoSoSinhVien_Delete_GNH with only the student id and discards the ExecuteSP
    ''' result.
    ''' </summary>
    Public Sub DeleteSinhVienDangKyHoc(ByVal ID_sv As Integer)
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            Connect.ExecuteSP("STU_HoSoSinhVien_Delete_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    Public Sub UpdateDangKyHoc(ByVal objNhapHoc As GoiNhapHoc, ByVal Id_sv As Integer)
        Try
            Dim param(5) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", objNhapHoc.ID_sv)
            param(1) = New SqlParameter("@Dang_ky_hoc", objNhapHoc.Dang_ky_hoc)
            param(2) = New SqlParameter("@Da_nhap_truong", objNhapHoc.Da_nhap_truong)
            param(3) = New SqlParameter("@UserID_tiep_nhan", objNhapHoc.UserID_tiep_nhan)
            param(4) = New SqlParameter("@UserName_tiep_nhan", objNhapHoc.UserName_tiep_nhan)
            param(5) = New SqlParameter("@Lop", objNhapHoc.Lop)
            Connect.ExecuteSP("STU_Update_NhapHoc_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Filters by the numeric class id, while Load_SoSV_DaNhapLop below filters by the class name
    ''' string plus the intake year.
    ''' </summary>
    Public Function Load_SoSV_Lop(ByVal Id_lop As Integer) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Id_lop", Id_lop)
            Return Connect.SelectTableSP("STU_Load_SoSV_Lop_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Lop has no ByVal keyword, but VB passes arguments ByVal by default, so its behaviour matches
    ''' the other parameters.
    ''' </summary>
    Public Function Load_SoSV_DaNhapLop(ByVal Lop As String, Nam_nhap_hoc As String) As DataTable
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@Lop", Lop)
            param(1) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_Load_SoSV_DaNhapLop_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' ID_sv is sent as a string. InPhieu_NhapTruong_HS takes the same key and calls a separate
    ''' procedure.
    ''' </summary>
    Public Function InPhieu_NhapTruong(ByVal ID_sv As String) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("STU_InPhieu_NhapTruong_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function InPhieu_NhapTruong_HS(ByVal ID_sv As String) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@ID_sv", ID_sv)
            Return Connect.SelectTableSP("STU_InPhieu_NhapTruong_HoSo_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Together with Load_KhoanNop_InGiayBao below, shares the (Nam_nhap_hoc, Id_he) arguments of
    ''' Load_DanhSach_InGiayBao.
    ''' </summary>
    Public Function Load_GiayTo_InGiayBao(ByVal Nam_nhap_hoc As String, ByVal Id_he As Integer) As DataTable
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            param(1) = New SqlParameter("@Id_he", Id_he)
            Return Connect.SelectTableSP("STU_Load_GiayTo_InGiayBaoTrungTuyen", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Load_KhoanNop_InGiayBao(ByVal Nam_nhap_hoc As String, ByVal Id_he As Integer) As DataTable
        Try
            Dim param(1) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            param(1) = New SqlParameter("@Id_he", Id_he)
            Return Connect.SelectTableSP("STU_Load_KhoanNop_InGiayBaoTrungTuyen", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' An unset Tu_ngay or Den_ngay is sent as NULL and leaves that end of the range open.
    ''' </summary>
    Public Function Load_TK_SinhVienDangKy_TheoNganh(ByVal Nam_nhap_hoc As String, Optional ByVal Tu_ngay As Date = Nothing, Optional ByVal Den_ngay As Date = Nothing) As DataTable
        Try
            Dim param(2) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            ' CObj is needed because the If operator requires one common type for both branches,
            ' and DBNull and Date have none. Converting the Date to Object lets either branch be
            ' the result. With only Tu_ngay supplied, @Tu_ngay carries that date and @Den_ngay is
            ' NULL.
            param(1) = New SqlParameter("@Tu_ngay", If(Tu_ngay = Nothing, DBNull.Value, CObj(Tu_ngay)))
            param(2) = New SqlParameter("@Den_ngay", If(Den_ngay = Nothing, DBNull.Value, CObj(Den_ngay)))
            Return Connect.SelectTableSP("STU_TK_SinhVienDangKy_TheoNganh", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Load_DanhSachSinhVien_Lop_GNH(ByVal Nam_nhap_hoc As Integer) As DataTable
        Try
            Dim param(0) As SqlParameter
            param(0) = New SqlParameter("@Nam_nhap_hoc", Nam_nhap_hoc)
            Return Connect.SelectTableSP("STU_DanhSachSinhVien_Lop_GNH", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
