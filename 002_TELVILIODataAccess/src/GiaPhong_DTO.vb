' Two data-access classes wrap named stored procedures. Each public method packs its arguments
' into provider parameter objects and hands them to the shared helpers: SelectTableSP when a
' DataTable is wanted, and ExecuteSP when an Integer is returned. DanhSachSinhVien_KTX_DataAccess
' always builds SqlClient parameters. GiaPhong_DAL reads the shared gDBType flag on every call and
' builds either "@"-prefixed SqlClient or ":"-prefixed OracleClient parameters for the same
' procedure name. Neither class keeps state, so calls are independent, and any exception from a
' helper is caught and rethrown to the caller.
Imports TELVILIOConnect.Connect
Imports TELVILIO.Objects
''' <summary>
''' Every method here creates SqlClient parameters without consulting gDBType, so these calls only
''' fit the SqlClient path even when GiaPhong_DAL is switched to Oracle.
''' </summary>
Public Class DanhSachSinhVien_KTX_DataAccess
    ''' <summary>
    ''' ID_lops travels as a string, so any list or format it carries is interpreted by the
    ''' procedure, not here. The table comes back exactly as SelectTableSP returns it.
    ''' </summary>
    Public Function Load_DSSV_KTX(ByVal ID_lops As String) As DataTable
        Try
            ' A VB array declaration gives the upper bound, so param(0) holds one element. To add
            ' a parameter, raise the bound as well as filling the new slot, or the array will
            ' carry a Nothing entry.
            Dim param(0) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_lops", ID_lops)
            Return SelectTableSP("STU_DanhSachSinhVien_KTX", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The Integer is ExecuteSP's result passed through untouched. No success check happens here,
    ''' so the caller must interpret it.
    ''' </summary>
    Public Function Xet_O_ktx(ByVal ID_sv As Integer) As Integer
        Try
            Dim param(0) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            Return ExecuteSP("STU_KTX_Xet_duyet", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This takes the same single ID_sv key as Xet_O_ktx and calls the counterpart procedure, so
    ''' the two are used as a pair on one student.
    ''' </summary>
    Public Function Huy_O_ktx(ByVal ID_sv As Integer) As Integer
        Try
            Dim param(0) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            Return ExecuteSP("STU_KTX_Huy_duyet", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This has the same parameter shape as Load_DSSV_KTX but calls a different procedure. Both
    ''' accept the same ID_lops string.
    ''' </summary>
    Public Function Load_DSSV_DuocXetDuyet(ByVal ID_lops As String) As DataTable
        Try
            Dim param(0) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_lops", ID_lops)
            Return SelectTableSP("STU_KTX_LoadSinhVienDuocXetDuyet", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The four values together describe one assignment row: room, student, Nam_hoc and Hoc_ky.
    ''' Nam_hoc is a string while Hoc_ky is an integer, so the caller must use matching formats
    ''' across every method that takes this pair.
    ''' </summary>
    Public Function Insert_DanhSachSinhVien_KTX(ByVal ID_phong_ktx As Integer, ByVal ID_sv As Integer, _
                                             ByVal Nam_hoc As String, ByVal Hoc_ky As Integer) As Integer
        Try
            ' Bound 3 means four slots, indexes 0 to 3, one per argument.
            Dim param(3) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_phong_ktx", ID_phong_ktx)
            param(1) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            param(2) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            param(3) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            Return ExecuteSP("STU_KTX_Insert_DanhSachSinhVienKTX", param)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This filters by the same Nam_hoc and Hoc_ky pair that Insert_DanhSachSinhVien_KTX writes, so
    ''' rows inserted with one pair are read back only with that exact pair.
    ''' </summary>
    Public Function Load_DanhSachSinhVien_KTX(ByVal Nam_hoc As String, ByVal Hoc_ky As Integer) As DataTable
        Try
            Dim param(1) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            param(1) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)

            Return SelectTableSP("STU_KTX_Load_DanhSachSinhVienKTX", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The student's record for the term is located by ID_sv, Nam_hoc and Hoc_ky. The date and note
    ''' are then passed alongside. If Ghi_chu_nhap_phong is Nothing, the parameter's Value is null,
    ''' which ADO.NET treats as not supplied rather than as SQL NULL.
    ''' </summary>
    Public Function NhapPhong_SV(ByVal ID_sv As Integer, ByVal Nam_hoc As String, ByVal Hoc_ky As Integer, _
                                        ByVal Ngay_nhap_phong As Date, ByVal Ghi_chu_nhap_phong As String) As Integer
        Try
            Dim param(4) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            param(2) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            param(3) = New SqlClient.SqlParameter("@Ngay_nhap_phong", Ngay_nhap_phong)
            param(4) = New SqlClient.SqlParameter("@Ghi_chu_nhap_phong", Ghi_chu_nhap_phong)
            Return ExecuteSP("STU_KTX_NhapPhong_SV", param)

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This mirrors NhapPhong_SV with the same three-part key, but carries the leaving date and
    ''' note under their own parameter names.
    ''' </summary>
    Public Function TraPhong_SV(ByVal ID_sv As Integer, ByVal Nam_hoc As String, ByVal Hoc_ky As Integer, _
                                        ByVal Ngay_tra_phong As Date, ByVal Ghi_chu_tra_phong As String) As Integer
        Try
            Dim param(4) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            param(2) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            param(3) = New SqlClient.SqlParameter("@Ngay_tra_phong", Ngay_tra_phong)
            param(4) = New SqlClient.SqlParameter("@Ghi_chu_tra_phong", Ghi_chu_tra_phong)
            Return ExecuteSP("STU_KTX_TraPhong_SV", param)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The key is the same ID_sv, Nam_hoc and Hoc_ky as NhapPhong_SV, with no date or note. Passing
    ''' the values used on the matching NhapPhong_SV call targets the same record.
    ''' </summary>
    Public Function HuyNhapPhong_SV(ByVal ID_sv As Integer, ByVal Nam_hoc As String, ByVal Hoc_ky As Integer) As Integer
        Try
            Dim param(2) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            param(2) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            Return ExecuteSP("STU_KTX_HuyNhapPhong_SV", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This is the counterpart of TraPhong_SV and uses the same three-part key without the date and
    ''' note.
    ''' </summary>
    Public Function HuyTraPhong_SV(ByVal ID_sv As Integer, ByVal Nam_hoc As String, ByVal Hoc_ky As Integer) As Integer
        Try
            Dim param(2) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            param(2) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            Return ExecuteSP("STU_KTX_HuyTraPhong_SV", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Both the old and new room ids are sent. This layer does not compare them, so equal ids or a
    ''' room the student is not in reach the procedure unchanged.
    ''' </summary>
    Public Function ChuyenPhong_SV(ByVal ID_sv As Integer, ByVal Nam_hoc As String, ByVal Hoc_ky As Integer, _
                             ByVal ID_phong_cu As Integer, ByVal ID_phong_moi As Integer) As Integer
        Try
            Dim param(4) As SqlClient.SqlParameter
            param(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            param(1) = New SqlClient.SqlParameter("@Nam_hoc", Nam_hoc)
            param(2) = New SqlClient.SqlParameter("@Hoc_ky", Hoc_ky)
            param(3) = New SqlClient.SqlParameter("@ID_phong_cu", ID_phong_cu)
            param(4) = New SqlClient.SqlParameter("@ID_phong_moi", ID_phong_moi)
            Return ExecuteSP("STU_KTX_ChuyenPhong_SV", param)
        Catch ex As Exception
            Throw ex
        End Try
    End Function


End Class

''' <summary>
''' Every method decides the provider from gDBType at call time, so changing that flag affects the
''' very next call. Parameter prefixes follow the provider: "@" for SqlClient and ":" for
''' OracleClient.
''' </summary>
Public Class GiaPhong_DAL
    Public Function sp_GiaPhong_List(ByVal Thang As Integer, ByVal Nam_Hoc As String) As DataTable
        Try
            ' Any gDBType value other than SqlClient falls into the Oracle branch.
            If gDBType = Enum_DBType.SqlClient Then
                Dim str_param(1) As SqlClient.SqlParameter
                str_param(0) = New SqlClient.SqlParameter("@Thang", Thang)
                str_param(1) = New SqlClient.SqlParameter("@Nam_Hoc", Nam_Hoc)
                Return SelectTableSP("sp_GiaPhong_List", str_param)
            Else
                ' The Oracle branch uses the same procedure name, with parameter names written in
                ' the colon form.
                Dim o_param(1) As OracleClient.OracleParameter
                o_param(0) = New OracleClient.OracleParameter(":Thang", Thang)
                o_param(1) = New OracleClient.OracleParameter(":Nam_Hoc", Nam_Hoc)
                Return SelectTableSP("sp_GiaPhong_List", o_param)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' The two branches send different parameter sets. The SqlClient call passes four values, while
    ''' the Oracle call also passes Nam_hoc and the three MienGiam values. A value set only on obj
    ''' therefore reaches the database only on Oracle.
    ''' </summary>
    Public Function Insert_GiaPhong(ByVal obj As GiaPhong) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim s_param(3) As SqlClient.SqlParameter
                s_param(0) = New SqlClient.SqlParameter("@ID_phong_ktx", obj.ID_phong_ktx)
                s_param(1) = New SqlClient.SqlParameter("@Thang", obj.Thang)
                s_param(2) = New SqlClient.SqlParameter("@Gia_phong", obj.Gia_phong)
                s_param(3) = New SqlClient.SqlParameter("@Ghi_Chu", obj.Ghi_Chu)

                Return ExecuteSP("STU_GiaPhong_KTX_INS", s_param)
            Else
                ' Bound 7 gives eight parameters, in the same order as the GiaPhong fields read.
                Dim o_param(7) As OracleClient.OracleParameter
                o_param(0) = New OracleClient.OracleParameter(":ID_phong_ktx", obj.ID_phong_ktx)
                o_param(1) = New OracleClient.OracleParameter(":Thang", obj.Thang)
                o_param(2) = New OracleClient.OracleParameter(":Nam_hoc", obj.Nam_hoc)
                o_param(3) = New OracleClient.OracleParameter(":Gia_phong", obj.Gia_phong)
                o_param(4) = New OracleClient.OracleParameter(":TienPhong_MienGiam", obj.TienPhong_MienGiam)
                o_param(5) = New OracleClient.OracleParameter(":So_Khoi_Nuoc_MienGiam", obj.So_Khoi_Nuoc_MienGiam)
                o_param(6) = New OracleClient.OracleParameter(":So_Dien_MienGiam", obj.So_Dien_MienGiam)
                o_param(7) = New OracleClient.OracleParameter(":Ghi_Chu", obj.Ghi_Chu)
                Return ExecuteSP("STU_GiaPhong_KTX_INS", o_param)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_SoDienNuoc(ByVal obj As GiaPhong) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                ' Both branches send the same six values here, unlike Insert_GiaPhong.
                Dim s_param(5) As SqlClient.SqlParameter
                s_param(0) = New SqlClient.SqlParameter("@ID_phong_ktx", obj.ID_phong_ktx)
                s_param(1) = New SqlClient.SqlParameter("@Thang", obj.Thang_nhap)
                s_param(2) = New SqlClient.SqlParameter("@Ky", obj.Ky)
                s_param(3) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
                s_param(4) = New SqlClient.SqlParameter("@Chi_so_dien", obj.Chi_so_dien)
                s_param(5) = New SqlClient.SqlParameter("@Chi_so_nuoc", obj.Chi_so_nuoc)
                Return ExecuteSP("STU_SoDienNuoc_KTX_INS", s_param)
            Else
                Dim o_param(5) As OracleClient.OracleParameter
                o_param(0) = New OracleClient.OracleParameter(":ID_phong_ktx", obj.ID_phong_ktx)
                o_param(1) = New OracleClient.OracleParameter(":Thang", obj.Thang_nhap)
                o_param(2) = New OracleClient.OracleParameter(":Ky", obj.Ky)
                o_param(3) = New OracleClient.OracleParameter(":Nam_hoc", obj.Nam_hoc)
                o_param(4) = New OracleClient.OracleParameter(":Chi_so_dien", obj.Chi_so_dien)
                o_param(5) = New OracleClient.OracleParameter(":Chi_so_nuoc", obj.Chi_so_nuoc)
                Return ExecuteSP("STU_SoDienNuoc_KTX_INS", o_param)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This sends the same six values as Insert_SoDienNuoc plus the row key. The key is read from
    ''' obj.ID_DienNuoc but bound under the name ID_Dien_Nuoc.
    ''' </summary>
    Public Function Update_SoDienNuoc(ByVal obj As GiaPhong) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim s_param(6) As SqlClient.SqlParameter
                s_param(0) = New SqlClient.SqlParameter("@ID_phong_ktx", obj.ID_phong_ktx)
                s_param(1) = New SqlClient.SqlParameter("@Thang", obj.Thang_nhap)
                s_param(2) = New SqlClient.SqlParameter("@Ky", obj.Ky)
                s_param(3) = New SqlClient.SqlParameter("@Nam_hoc", obj.Nam_hoc)
                s_param(4) = New SqlClient.SqlParameter("@Chi_so_dien", obj.Chi_so_dien)
                s_param(5) = New SqlClient.SqlParameter("@Chi_so_nuoc", obj.Chi_so_nuoc)
                s_param(6) = New SqlClient.SqlParameter("@ID_Dien_Nuoc", obj.ID_DienNuoc)
                Return ExecuteSP("STU_SoDienNuoc_KTX_UPD", s_param)
            Else
                Dim o_param(6) As OracleClient.OracleParameter
                o_param(0) = New OracleClient.OracleParameter(":ID_phong_ktx", obj.ID_phong_ktx)
                o_param(1) = New OracleClient.OracleParameter(":Thang", obj.Thang_nhap)
                o_param(2) = New OracleClient.OracleParameter(":Ky", obj.Ky)
                o_param(3) = New OracleClient.OracleParameter(":Nam_hoc", obj.Nam_hoc)
                o_param(4) = New OracleClient.OracleParameter(":Chi_so_dien", obj.Chi_so_dien)
                o_param(5) = New OracleClient.OracleParameter(":Chi_so_nuoc", obj.Chi_so_nuoc)
                o_param(6) = New OracleClient.OracleParameter(":ID_Dien_Nuoc", obj.ID_DienNuoc)
                Return ExecuteSP("STU_SoDienNuoc_KTX_UPD", o_param)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The row to change is chosen by obj.ID_Gia. The SqlClient branch sends five values and the
    ''' Oracle branch sends nine, matching the split in Insert_GiaPhong.
    ''' </summary>
    Public Function Update_GiaPhong(ByVal obj As GiaPhong, ByVal ID_phong As Integer) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim s_param(4) As SqlClient.SqlParameter
                s_param(0) = New SqlClient.SqlParameter("@ID_phong_ktx", obj.ID_phong_ktx)
                s_param(1) = New SqlClient.SqlParameter("@Thang", obj.Thang)
                s_param(2) = New SqlClient.SqlParameter("@Gia_phong", obj.Gia_phong)
                s_param(3) = New SqlClient.SqlParameter("@Ghi_Chu", obj.Ghi_Chu)
                s_param(4) = New SqlClient.SqlParameter("@ID_Gia", obj.ID_Gia)
                Return ExecuteSP("STU_GiaPhong_KTX_UPD", s_param)
            Else
                Dim o_param(8) As OracleClient.OracleParameter
                o_param(0) = New OracleClient.OracleParameter(":ID_phong_ktx", obj.ID_phong_ktx)
                o_param(1) = New OracleClient.OracleParameter(":Thang", obj.Thang)
                o_param(2) = New OracleClient.OracleParameter(":Nam_hoc", obj.Nam_hoc)
                o_param(3) = New OracleClient.OracleParameter(":Gia_phong", obj.Gia_phong)
                o_param(4) = New OracleClient.OracleParameter(":TienPhong_MienGiam", obj.TienPhong_MienGiam)
                o_param(5) = New OracleClient.OracleParameter(":So_Khoi_Nuoc_MienGiam", obj.So_Khoi_Nuoc_MienGiam)
                o_param(6) = New OracleClient.OracleParameter(":So_Dien_MienGiam", obj.So_Dien_MienGiam)
                o_param(7) = New OracleClient.OracleParameter(":Ghi_Chu", obj.Ghi_Chu)
                o_param(8) = New OracleClient.OracleParameter(":ID_Gia", obj.ID_Gia)
                Return ExecuteSP("STU_GiaPhong_KTX_UPD", o_param)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Here a single parameter object is passed instead of an array, with ID_Gia as the only key.
    ''' </summary>
    Public Function Delete_GiaPhong(ByVal ID_Gia As Integer) As Integer
        Try
            If gDBType = Enum_DBType.SqlClient Then
                Dim s_param As New SqlClient.SqlParameter("@ID_Gia", ID_Gia)
                Return ExecuteSP("STU_GiaPhong_KTX_DEL", s_param)
            Else
                Dim o_param As New OracleClient.OracleParameter(":ID_Gia", ID_Gia)
                Return ExecuteSP("STU_GiaPhong_KTX_DEL", o_param)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This calls a procedure from the PLAN_ group. It returns True when the first cell of the
    ''' result is non-zero.
    ''' </summary>
    Public Function CheckExist_TenPhongHoc(ByVal ID_co_so As Integer, ByVal ID_nha As Integer, _
                                        ByVal ID_tang As Integer, ByVal So_phong As String) As Boolean
        Try
            Dim dt As DataTable
            If gDBType = Enum_DBType.SqlClient Then
                Dim s_param(3) As SqlClient.SqlParameter
                s_param(0) = New SqlClient.SqlParameter("@ID_co_so", ID_co_so)
                s_param(1) = New SqlClient.SqlParameter("@ID_nha", ID_nha)
                s_param(2) = New SqlClient.SqlParameter("@ID_tang", ID_tang)
                s_param(3) = New SqlClient.SqlParameter("@So_phong", So_phong)
                dt = SelectTableSP("PLAN_PhongHoc_CheckExist_Ten", s_param)
            Else
                Dim o_param(3) As OracleClient.OracleParameter
                o_param(0) = New OracleClient.OracleParameter(":ID_co_so", ID_co_so)
                o_param(1) = New OracleClient.OracleParameter(":ID_nha", ID_nha)
                o_param(2) = New OracleClient.OracleParameter(":ID_tang", ID_tang)
                o_param(3) = New OracleClient.OracleParameter(":So_phong", So_phong)
                dt = SelectTableSP("PLAN_PhongHoc_CheckExist_Ten", o_param)
            End If
            ' Only row 0, column 0 is read. A count of 2 gives True, and 0 gives False. An empty
            ' result makes Rows(0) throw, and a DBNull cell makes CInt throw; either exception is
            ' rethrown below.
            If CInt(dt.Rows(0)(0)) = 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
