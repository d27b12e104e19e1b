Imports System.Data.SqlClient
''' <summary>
''' Holds no state. Each method packs its arguments into SqlParameter objects and passes them to one
''' stored procedure through TELVILIOConnect.Connect. SelectTableSP is used where rows come back, and
''' ExecuteSP where only an Integer comes back. Every Catch rethrows, so a database error reaches
''' the caller and no method returns a partial result.
''' </summary>
Public Class DanhSachThiSinh_DataAccess
    ''' <summary>
    ''' LoadAll only chooses the procedure. True calls TS_HienThiDanhSach_ThiSinh_TheoDotThi and
    ''' False calls the _LapSBD variant. Both branches send the same three parameters.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_TheoDotThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal LoadAll As Boolean) As DataTable
        ' Both branches return from inside the Try, so control never reaches the line after End
        ' If. Any exception, whether from building a SqlParameter or from SelectTableSP, lands in
        ' the Catch below.
        Try
            If LoadAll Then
                ' params(2) declares three slots, indices 0 to 2. Adding a parameter means raising
                ' the upper bound too, otherwise assigning params(3) throws
                ' IndexOutOfRangeException.
                Dim params(2) As SqlParameter
                params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
                params(1) = New SqlParameter("@ID_he", ID_he)
                params(2) = New SqlParameter("@Dot_thi", Dot_thi)
                ' This procedure name and these three values are the same ones
                ' Load_DanhSachThiSinh_DotThi_DaLap sends. LoadAll = True and that method
                ' therefore return the same rows for the same Nam_tuyen_sinh, ID_he and Dot_thi.
                Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_TheoDotThi", params)
            Else
                ' The Else branch builds its own array instead of sharing one with the True
                ' branch. A parameter added to one procedure call has to be added here as well, or
                ' the two calls stop sending the same set.
                Dim params(2) As SqlParameter
                params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
                params(1) = New SqlParameter("@ID_he", ID_he)
                params(2) = New SqlParameter("@Dot_thi", Dot_thi)
                ' Only the procedure string differs from the True branch. The same three values,
                ' in the same order, go to the _LapSBD procedure.
                Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_TheoDotThi_LapSBD", params)
            End If

        Catch ex As Exception
            ' Throw ex rethrows the same exception object. A SqlException raised by the database
            ' therefore reaches the caller still typed as SqlException and can be caught as one.
            ' Nothing is logged or wrapped on the way.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Filters by ID_dot_tuyen alone, not by the year, ID_he and Dot_thi triple that the other
    ''' loaders take.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_TheoDotThi_BSKT(ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            ' A single slot, index 0, holds the only key this call sends.
            Dim params(0) As SqlParameter
            params(0) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            ' The procedure string says TheoDotTuyen while the method name says TheoDotThi. When
            ' tracing the call into the database, search by the string, not by the method name.
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_TheoDotTuyen_BSKT", params)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Load_DanhSachThiSinh_TheoDotThi_SDH(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            ' Four slots, 0 to 3. The extra @ID_dot_tuyen takes the last one, after the three keys
            ' shared with the non-SDH loader, so those three keep their positions.
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_TheoDotThi", params)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Load_DanhSachThiSinh_TheoDotThi_TenChuyenNganh(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer) As DataTable
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_TheoDotThi_TenChuyenNganh", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same procedure string as Load_DanhSachThiSinh_TheoDotThi_TenChuyenNganh, with ID_dot_tuyen
    ''' as a fourth argument. Only the _SDH suffix in the method name tells the two calls apart; the
    ''' procedure name is identical.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_TheoDotThi_TenChuyenNganh_SDH(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_TheoDotThi_TenChuyenNganh", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Calls the same procedure with the same three parameters, in the same order, as
    ''' Load_DanhSachThiSinh_TheoDotThi with LoadAll = True. For the same arguments both return the
    ''' same rows, and a change to one call breaks that match unless the other follows.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DotThi_DaLap(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer) As DataTable
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_TheoDotThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists candidates through TS_HienThiDanhSach_ThiSinh_DuThi_DotThi. It is keyed by the session
    ''' triple, sent in the order Nam_tuyen_sinh, ID_he, Dot_thi, the same order the arguments take.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer) As DataTable
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the procedure's rows as a DataTable rather than a single number, so the caller reads
    ''' the value out of the table itself. If the procedure returns no row, the table is empty and
    ''' no exception is raised here.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_SBD_Max(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_dot_tuyen As Integer, ByVal Length As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            ' The argument Length is sent under the name "@lengt". SqlClient passes this string,
            ' not the VB parameter name, to the procedure, so renaming the VB argument changes
            ' nothing and editing the string does.
            params(4) = New SqlParameter("@lengt", Length)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_GET_SBD_Max", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_So_phach_Max(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_dot_tuyen As Integer, ByVal ID_mon As Integer, ByVal Length As Integer) As DataTable
        Try
            Dim params(5) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            params(4) = New SqlParameter("@ID_mon", ID_mon)
            params(5) = New SqlParameter("@lengt", Length)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_GET_So_phach_Max", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Three-key loader using the ChuaPhanPhong candidate procedure.
    ''' Load_DanhSachPhongThi_DotThi_ChuaPhanPhong in the region below is the room-side call with
    ''' the same keys in the same order.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_ChuaPhanPhong(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer) As DataTable
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_ChuaPhanPhong", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Calls TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi_SDH with four parameters.
    ''' Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong_SDH calls the same procedure with six.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_Phong(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_phong_thi As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_phong_thi", ID_phong_thi)
            ' The method name has no _SDH suffix but the procedure string does. The six-argument
            ' Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong_SDH sends @ID_mon and
            ' @ID_dot_tuyen as well to this same procedure.
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi_SDH", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' ID_mon comes before ID_phong_thi here, but after it in
    ''' Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong. Both are Integer, so a swapped positional
    ''' call still compiles.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoMon(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal ID_phong_thi As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@ID_phong_thi", ID_phong_thi)
            ' Parameters reach the array in signature order, with ID_mon at index 3 and
            ' ID_phong_thi at index 4, and the procedure is the TheoMon _SDH one.
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi_TheoMon_SDH", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' This method and the next two take the same five parameters and differ only in the procedure
    ''' they call.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_TuiThi_TheoMon_DaDongTui(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal Tui_so As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@Tui_so", Tui_so)
            ' Procedure TheoMon_TuiThi_DaDong. The next method calls TheoMon_TuiThi and the one
            ' after that TheoMon_ChuaDongTuiThi, all with identical arrays.
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_TuiThi_DaDong", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Middle one of the three Tui_so loaders. Its procedure string carries neither DaDong nor
    ''' ChuaDong.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_TuiThi_TheoMon(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal Tui_so As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@Tui_so", Tui_so)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_TuiThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_ChuaDongTuiThi_TheoMon(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal Tui_so As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@Tui_so", Tui_so)
            ' Uses the ChuaDongTuiThi procedure. Tui_so is still sent at index 4 as in the other
            ' two, so all three receive the same five values.
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_ChuaDongTuiThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same procedure and parameters as Load_DanhSachThiSinh_DuThi_DotThi_TheoMon, so the two
    ''' return the same rows.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_MonThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes the same four keys as Load_DanhSachThiSinh_DuThi_DotThi_MonThi but calls the
    ''' TheoMon_DongTui procedure, so its rows can differ from that method's.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_MonThi_DongTui(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon_DongTui", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Cập nhật QUá trình phòng thi"
    ''' <summary>
    ''' Lists rooms for the session triple through TS_HienThiDanhSach_PhongThi_DotThi, with
    ''' parameters in the order Nam_tuyen_sinh, ID_he, Dot_thi.
    ''' </summary>
    Public Function Load_DanhSachPhongThi_DotThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer) As DataTable
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_PhongThi_DotThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Room-side call matching Load_DanhSachThiSinh_DuThi_DotThi_ChuaPhanPhong, with the same three
    ''' keys in the same order, through the PhongThi ChuaPhanPhong procedure.
    ''' </summary>
    Public Function Load_DanhSachPhongThi_DotThi_ChuaPhanPhong(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer) As DataTable
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_PhongThi_DotThi_ChuaPhanPhong", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the first cell of the first row as an Integer. "0" is put in front before the
    ''' implicit string-to-Integer conversion, so 57 becomes "057" and then 57. An empty or DBNull
    ''' cell becomes "0" and then 0. No rows also returns 0, so the caller cannot tell an empty
    ''' result from a zero cell. Non-numeric text raises InvalidCastException, and a number beyond
    ''' Integer range raises OverflowException. Both leave through the Catch.
    ''' </summary>
    Public Function Insert_TS_ToChucThiChiTiet(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal ID_thi_sinh As Integer, ByVal So_bao_danh As String, ByVal Ghi_chu_thi As String) As Integer
        Try
            ' Six slots, 0 to 5. Here the session triple is ordered Dot_thi, Nam_tuyen_sinh,
            ' ID_he, unlike the loaders above, which take Nam_tuyen_sinh, ID_he, Dot_thi. Copy
            ' argument lists between the two groups with care, because all three are Integer and a
            ' swap still compiles.
            Dim params(5) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            params(3) = New SqlParameter("@ID_thi_sinh", ID_thi_sinh)
            ' So_bao_danh is passed as a String, so its text, including any leading zeros, reaches
            ' the procedure unchanged.
            params(4) = New SqlParameter("@So_bao_danh", So_bao_danh)
            ' Ghi_chu_thi goes in as given. A Nothing string leaves the SqlParameter value as
            ' Nothing, which SqlClient treats as a parameter not supplied rather than as NULL.
            ' Nothing and an empty string therefore do not reach the procedure the same way.
            params(5) = New SqlParameter("@Ghi_chu_thi", Ghi_chu_thi)
            ' Uses SelectTableSP instead of ExecuteSP because the value this method returns is
            ' read from the procedure's result set, not taken from ExecuteSP's Integer.
            Dim result = TELVILIOConnect.Connect.SelectTableSP("TS_ToChucThiChiTiet_ThemMoi", params)
            ' Testing Rows.Count first keeps Rows(0) from throwing IndexOutOfRangeException when
            ' the procedure returns an empty table.
            If result.Rows.Count > 0 Then
                ' The cell is read by position, column 0, not by name. If the procedure's first
                ' column changes, this line reads whatever column is now first.
                Return "0" & result.Rows(0)(0).ToString
            End If
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sets the room for one candidate, found by the session triple plus ID_thi_sinh. The number
    ''' ExecuteSP returns is passed straight back.
    ''' </summary>
    Public Function Update_TS_ToChucThiChiTiet(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal ID_thi_sinh As Integer, ByVal ID_phong_thi As Integer) As Integer
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            params(3) = New SqlParameter("@ID_thi_sinh", ID_thi_sinh)
            params(4) = New SqlParameter("@ID_phong_thi", ID_phong_thi)
            ' ExecuteSP's Integer is returned unchanged, with no check here on whether any row
            ' matched. The caller decides what a given value means.
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_Update_PhongThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same key as the room update above, but writes So_bao_danh instead of ID_phong_thi.
    ''' </summary>
    Public Function Update_TS_ToChucThiChiTiet_SBD(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal ID_thi_sinh As Integer, ByVal SBD As String) As Integer
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            params(3) = New SqlParameter("@ID_thi_sinh", ID_thi_sinh)
            ' The VB argument is SBD, but it is sent as "@So_bao_danh", the same name the insert
            ' uses. It stays a String, so a value such as "0042" keeps its leading zeros.
            params(4) = New SqlParameter("@So_bao_danh", SBD)
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_Update_SBD", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' So_phach is a String, like So_bao_danh. The row is found by ID_thi_TS together with
    ''' ID_thi_TS_chi_tiet.
    ''' </summary>
    Public Function Update_TS_ToChucThi_GanPhong_SoPhach(ByVal ID_thi_TS As Integer, ByVal ID_thi_TS_chi_tiet As Integer, ByVal Tui_so As Integer, So_phach As String) As Integer
        Try
            Dim params(3) As SqlParameter
            ' The array order differs from the signature: Tui_so and So_phach come first, then the
            ' two ID keys. The signature order is ID_thi_TS, ID_thi_TS_chi_tiet, Tui_so, So_phach.
            params(0) = New SqlParameter("@Tui_so", Tui_so)
            params(1) = New SqlParameter("@So_phach", So_phach)
            params(2) = New SqlParameter("@ID_thi_TS", ID_thi_TS)
            params(3) = New SqlParameter("@ID_thi_TS_chi_tiet", ID_thi_TS_chi_tiet)
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_GanPhong_Update", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Takes only ID_thi_TS and Tui_so. Which rows are affected is decided inside the procedure.
    ''' </summary>
    Public Function Update_TS_ToChucThi_GanPhong_XoaTui(ByVal ID_thi_TS As Integer, Tui_so As Integer) As Integer
        Try
            ' Two slots, 0 and 1, with Tui_so first even though ID_thi_TS comes first in the
            ' signature.
            Dim params(1) As SqlParameter
            params(0) = New SqlParameter("@Tui_so", Tui_so)
            params(1) = New SqlParameter("@ID_thi_TS", ID_thi_TS)
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_GanPhong_Del_Tui", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Limited to one candidate through ID_thi_sinh. Delete_TS_ToChucThiChiTiet below takes only
    ''' the session triple.
    ''' </summary>
    Public Function Delete_TS_ToChucThiChiTiet_ID_thi_sinh(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal ID_thi_sinh As Integer) As Integer
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            params(3) = New SqlParameter("@ID_thi_sinh", ID_thi_sinh)
            ' Uses the Delete_ID_thi_sinh procedure. The session triple is sent in the Dot_thi,
            ' Nam_tuyen_sinh, ID_he order used by the other write methods.
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_Delete_ID_thi_sinh", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Keyed by the session triple alone, so it reaches whatever rows the procedure matches for
    ''' that Dot_thi, year and ID_he, not a single candidate. ExecuteSP's Integer is passed back.
    ''' </summary>
    Public Function Delete_TS_ToChucThiChiTiet(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer) As Integer
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_Delete", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same three keys as Delete_TS_ToChucThiChiTiet, but calls the room procedure
    ''' TS_ToChucThi_PhongThi_Delete.
    ''' </summary>
    Public Function Delete_TS_ToChucThiChiTiet_PhanPhongThi(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer) As Integer
        Try
            Dim params(2) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            ' Takes the same argument order as Delete_TS_ToChucThiChiTiet, so a caller can pass
            ' the same three values to both. Nothing here ties one call to the other or fixes
            ' which runs first.
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThi_PhongThi_Delete", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Result handling is the same as in Insert_TS_ToChucThiChiTiet: the first cell goes through
    ''' the "0" prefix, and no rows gives 0.
    ''' </summary>
    Public Function Insert_TS_ToChucThi_PhongThi(ByVal Ten_phong_thi As String, ByVal ID_phong As Integer, ByVal So_thi_sinh As Integer, ByVal So_giam_thi As Integer) As Integer
        Try
            ' Four slots: room name, ID_phong, and the candidate and invigilator counts. Only
            ' Ten_phong_thi is text.
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Ten_phong_thi", Ten_phong_thi)
            params(1) = New SqlParameter("@ID_phong", ID_phong)
            params(2) = New SqlParameter("@So_thi_sinh", So_thi_sinh)
            params(3) = New SqlParameter("@So_giam_thi", So_giam_thi)
            ' As in the candidate insert, SelectTableSP is used so the first cell can be returned.
            ' For example, a cell holding 12 becomes "012" and then 12.
            Dim result = TELVILIOConnect.Connect.SelectTableSP("TS_ToChucThi_PhongThi_ThemMoi", params)
            If result.Rows.Count > 0 Then
                Return "0" & result.Rows(0)(0).ToString
            End If
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSachToChucThi_DotThi_MonThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_ToChucThi_DotThi_MonThi_SDH", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Five slots, with ID_dot_tuyen last at index 4. The first four match the method above in name
    ''' and order.
    ''' </summary>
    Public Function Load_DanhSachToChucThi_DotThi_MonThi_SDH(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_ToChucThi_DotThi_MonThi_SDH", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Four keys: the session triple plus ID_mon. The _NganhDuThi and _SDH variants below each add
    ''' a fifth argument, one a String and one an Integer.
    ''' </summary>
    Public Function Load_DanhSachPhongThi_DotThi_TheoMonThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_PhongThi_DotThi_TheoMonThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The whole ID_chuyen_nganh_list travels as one string parameter. Its format is whatever the
    ''' procedure parses, and nothing here checks it.
    ''' </summary>
    Public Function Load_DanhSachPhongThi_DotThi_TheoMonThi_NganhDuThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal ID_chuyen_nganh_list As String) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            ' The list is sent as a plain String parameter. An empty string and Nothing reach the
            ' procedure differently, because SqlClient treats a Nothing value as not supplied.
            params(4) = New SqlParameter("@ID_chuyen_nganh_list", ID_chuyen_nganh_list)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_PhongThi_DotThi_TheoMonThi_By_NganhDuThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Calls its own _SDH procedure string, unlike the TuiThi _SDH loader further down, which
    ''' reuses the non-SDH procedure name.
    ''' </summary>
    Public Function Load_DanhSachPhongThi_DotThi_TheoMonThi_SDH(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_PhongThi_DotThi_TheoMonThi_SDH", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lists bags (TuiThi) for the session triple plus ID_mon through
    ''' TS_HienThiDanhSach_TuiThi_DotThi_TheoMonThi.
    ''' </summary>
    Public Function Load_DanhSachTuiThi_DotThi_TheoMonThi(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_TuiThi_DotThi_TheoMonThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSachTuiThi_DotThi_TheoMonThi_SDH(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            ' Same procedure string as Load_DanhSachTuiThi_DotThi_TheoMonThi, sent five parameters
            ' instead of four.
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_TuiThi_DotThi_TheoMonThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Here ID_phong_thi comes before ID_mon in the signature, the reverse of
    ''' Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoMon. Callers must follow each method's own
    ''' order.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_phong_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_phong_thi", ID_phong_thi)
            params(4) = New SqlParameter("@ID_mon", ID_mon)
            ' Calls the procedure string without _SDH. The six-argument variant below and
            ' Load_DanhSachThiSinh_DuThi_DotThi_Phong both call the _SDH one.
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_Phong_TheoPhong_SDH(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_phong_thi As Integer, ByVal ID_mon As Integer, ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            Dim params(5) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_phong_thi", ID_phong_thi)
            params(4) = New SqlParameter("@ID_mon", ID_mon)
            ' Index 5 holds ID_dot_tuyen, after ID_phong_thi and ID_mon, which keep the TheoPhong
            ' order.
            params(5) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_PhongThi_SDH", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The update takes Thoi_gian_lam_thu_tuc, which the insert does not. That makes ten slots here
    ''' against nine in Insert_TS_ToChucThi_MonThi.
    ''' </summary>
    Public Function Update_TS_ToChucThi_MonThi(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal ID_mon As Integer, ByVal Ngay_thi As Date, Thoi_gian_lam_bai As Integer, ByVal ID_hinh_thuc_thi As Integer, ByVal Locked As Boolean, Thoi_gian_thi_mon As String, Thoi_gian_lam_thu_tuc As String) As Integer
        Try
            ' Ten slots, 0 to 9. The write-method order Dot_thi, Nam_tuyen_sinh, ID_he leads, as
            ' in the insert.
            Dim params(9) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            ' A Date is sent as SQL datetime. An unset Date (Date.MinValue) is below the earliest
            ' value that type holds, so it is rejected before the procedure runs.
            params(4) = New SqlParameter("@Ngay_thi", Ngay_thi)
            params(5) = New SqlParameter("@Thoi_gian_lam_bai", Thoi_gian_lam_bai)
            params(6) = New SqlParameter("@ID_hinh_thuc_thi", ID_hinh_thuc_thi)
            ' Locked is a Boolean and is sent as SQL bit, True as 1 and False as 0.
            params(7) = New SqlParameter("@Locked", Locked)
            ' Both time fields are Strings sent as text. Their format is not checked here, so the
            ' procedure receives exactly the text the caller built.
            params(8) = New SqlParameter("@Thoi_gian_thi_mon", Thoi_gian_thi_mon)
            params(9) = New SqlParameter("@Thoi_gian_lam_thu_tuc", Thoi_gian_lam_thu_tuc)

            ' ExecuteSP's Integer is returned unchanged.
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThi_Update", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Insert_TS_ToChucThi_MonThi(ByVal Dot_thi As Integer, ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal ID_mon As Integer, ByVal Ngay_thi As Date, Thoi_gian_lam_bai As Integer, ByVal ID_hinh_thuc_thi As Integer, ByVal Locked As Boolean, Thoi_gian_thi_mon As String) As Integer
        Try
            ' Nine slots holding the same nine values, in the same order, as the update.
            ' Thoi_gian_lam_thu_tuc is the only one not sent.
            Dim params(8) As SqlParameter
            params(0) = New SqlParameter("@Dot_thi", Dot_thi)
            params(1) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(2) = New SqlParameter("@ID_he", ID_he)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@Ngay_thi", Ngay_thi)
            params(5) = New SqlParameter("@Thoi_gian_lam_bai", Thoi_gian_lam_bai)
            params(6) = New SqlParameter("@ID_hinh_thuc_thi", ID_hinh_thuc_thi)
            params(7) = New SqlParameter("@Locked", Locked)
            params(8) = New SqlParameter("@Thoi_gian_thi_mon", Thoi_gian_thi_mon)
            ' Unlike Insert_TS_ToChucThiChiTiet, Insert_TS_ToChucThi_PhongThi and
            ' Insert_TS_ToChucThi_GanPhong, this insert uses ExecuteSP. It returns ExecuteSP's
            ' Integer, not a first result cell passed through the "0" prefix.
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThi_Insert", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same "0"-prefix result handling as Insert_TS_ToChucThiChiTiet. A missing row and a zero cell
    ''' both give 0.
    ''' </summary>
    Public Function Insert_TS_ToChucThi_GanPhong(ByVal ID_thi_TS As Integer, ByVal ID_thi_TS_chi_tiet As Integer, ByVal Mien_thi As Boolean, ByVal Ghi_chu_phong_thi As String) As Integer
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@ID_thi_TS", ID_thi_TS)
            params(1) = New SqlParameter("@ID_thi_TS_chi_tiet", ID_thi_TS_chi_tiet)
            params(2) = New SqlParameter("@Mien_thi", Mien_thi)
            params(3) = New SqlParameter("@Ghi_chu_phong_thi", Ghi_chu_phong_thi)
            ' Goes through SelectTableSP so the first cell of the returned table can be converted
            ' and handed back.
            Dim result = TELVILIOConnect.Connect.SelectTableSP("TS_ToChucThiChiTiet_GanPhong_Insert", params)
            If result.Rows.Count > 0 Then
                Return "0" & result.Rows(0)(0).ToString
            End If
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Diem_thi is Object so that a cleared score can reach the procedure as DBNull.Value. Any
    ''' other value is sent as it is, and its SQL type follows its runtime type: Double maps to
    ''' float, Decimal to decimal, String to nvarchar. Nothing is not DBNull, so a Nothing score
    ''' takes the Else branch.
    ''' </summary>
    Public Function Update_TS_ToChucThi_GanPhong_DiemThi(ByVal ID_thi_TS_Gan_Phong As Integer, ByVal Diem_thi As Object, ByVal Mien_thi As Boolean, ByVal Ghi_chu_thi As String) As Integer
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@ID_thi_TS_Gan_Phong", ID_thi_TS_Gan_Phong)
            ' IsDBNull tests only for DBNull. A value of 0, or an empty string, takes the Else
            ' branch and is sent as that value.
            If IsDBNull(Diem_thi) Then
                params(1) = New SqlParameter("@Diem_thi", DBNull.Value)
            Else
                ' When Diem_thi is Nothing, the SqlParameter value is Nothing. SqlClient then
                ' treats the parameter as not supplied, so it is not sent as NULL.
                params(1) = New SqlParameter("@Diem_thi", Diem_thi)
            End If

            params(2) = New SqlParameter("@Mien_thi", Mien_thi)
            params(3) = New SqlParameter("@Ghi_chu_thi", Ghi_chu_thi)
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_GanPhong_Update_DiemThi", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Each component score is checked for DBNull on its own, so one can be cleared while the other
    ''' keeps its value.
    ''' </summary>
    Public Function Update_TS_ToChucThi_GanPhong_DiemThi_ThanhPhan(ByVal ID_thi_TS_Gan_Phong As Integer, ByVal Diem_thi1 As Object, ByVal Diem_thi2 As Object, ByVal Mien_thi As Boolean, ByVal Ghi_chu_thi As String) As Integer
        Try
            Dim params(4) As SqlParameter
            ' ID_thi_TS_Gan_Phong alone identifies the row, as in the single-score update.
            params(0) = New SqlParameter("@ID_thi_TS_Gan_Phong", ID_thi_TS_Gan_Phong)
            If IsDBNull(Diem_thi1) Then
                params(1) = New SqlParameter("@Diem_thi1", DBNull.Value)
            Else
                params(1) = New SqlParameter("@Diem_thi1", Diem_thi1)
            End If
            ' Diem_thi2 goes through the same test on its own. Passing DBNull.Value for Diem_thi1
            ' and 7.5 for Diem_thi2 sends NULL for the first and a float 7.5 for the second.
            If IsDBNull(Diem_thi2) Then
                params(2) = New SqlParameter("@Diem_thi2", DBNull.Value)
            Else
                params(2) = New SqlParameter("@Diem_thi2", Diem_thi2)
            End If
            ' Mien_thi and Ghi_chu_thi sit at indexes 3 and 4, one place later than in the
            ' single-score update because of the second score.
            params(3) = New SqlParameter("@Mien_thi", Mien_thi)
            params(4) = New SqlParameter("@Ghi_chu_thi", Ghi_chu_thi)
            Return TELVILIOConnect.Connect.ExecuteSP("TS_ToChucThiChiTiet_GanPhong_Update_DiemThi_ThanhPhan", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Procedure TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon receives these same four keys from
    ''' this method, from Load_DanhSachThiSinh_DuThi_DotThi_MonThi and from
    ''' TongHop_DanhSachThiSinh_DuThi_DotThi_DiemMonThiTuyenSinh_Dal. The _SDH TongHop method adds a
    ''' fifth.
    ''' </summary>
    Public Function Load_DanhSachThiSinh_DuThi_DotThi_TheoMon(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Uses the same procedure as Load_DanhSachThiSinh_DuThi_DotThi_TheoMon with the same four
    ''' parameters.
    ''' </summary>
    Public Function TongHop_DanhSachThiSinh_DuThi_DotThi_DiemMonThiTuyenSinh_Dal(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The exemption flag and note are saved through SelectTableSP, and the first cell goes through
    ''' the same "0"-prefix conversion, with no rows giving 0.
    ''' </summary>
    Public Function Save_TS_ToChucThi_GanPhong_MienThi(ByVal ID_thi_TS As Integer, ByVal ID_thi_TS_chi_tiet As Integer, ByVal Mien_thi As Boolean, ByVal Ghi_chu_phong_thi As String) As Integer
        Try
            Dim params(3) As SqlParameter
            params(0) = New SqlParameter("@ID_thi_TS", ID_thi_TS)
            params(1) = New SqlParameter("@ID_thi_TS_chi_tiet", ID_thi_TS_chi_tiet)
            params(2) = New SqlParameter("@Mien_thi", Mien_thi)
            params(3) = New SqlParameter("@Ghi_chu_phong_thi", Ghi_chu_phong_thi)
            ' The procedure string says Update, yet the call goes through SelectTableSP, because
            ' this method returns the first cell of what the procedure sends back.
            Dim result = TELVILIOConnect.Connect.SelectTableSP("TS_ToChucThiChiTiet_GanPhong_Update_MienThi", params)
            If result.Rows.Count > 0 Then
                Return "0" & result.Rows(0)(0).ToString
            End If
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends ID_dot_tuyen as a fifth parameter to the same TheoMon procedure the four-key TongHop
    ''' method uses.
    ''' </summary>
    Public Function TongHop_DanhSachThiSinh_DuThi_DotThi_DiemMonThiTuyenSinh_Dal_SDH(ByVal Nam_tuyen_sinh As Integer, ByVal ID_he As Integer, ByVal Dot_thi As Integer, ByVal ID_mon As Integer, ByVal ID_dot_tuyen As Integer) As DataTable
        Try
            Dim params(4) As SqlParameter
            params(0) = New SqlParameter("@Nam_tuyen_sinh", Nam_tuyen_sinh)
            params(1) = New SqlParameter("@ID_he", ID_he)
            params(2) = New SqlParameter("@Dot_thi", Dot_thi)
            params(3) = New SqlParameter("@ID_mon", ID_mon)
            params(4) = New SqlParameter("@ID_dot_tuyen", ID_dot_tuyen)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_DuThi_DotThi_TheoMon", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Filters by ID_chuyen_nganh and ID_mon only, with no session or year key.
    ''' </summary>
    Public Function DanhSachThiSinh_Hoc_BSKT(ByVal ID_chuyen_nganh As Integer, ByVal ID_mon As Integer) As DataTable
        Try
            ' Two slots, ID_chuyen_nganh then ID_mon, in the signature's order.
            Dim params(1) As SqlParameter
            params(0) = New SqlParameter("@ID_chuyen_nganh", ID_chuyen_nganh)
            params(1) = New SqlParameter("@ID_mon", ID_mon)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_HienThiDanhSach_ThiSinh_Hoc_BSKT", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Goes through SelectTableSP rather than ExecuteSP, so the caller gets back whatever rows the
    ''' procedure returns. Each call runs the move again, and nothing here stops a second call for
    ''' the same ID_dot_tuyen.
    ''' </summary>
    Public Function ChuyenDuLieuTuyenSinhSangNhapHoc(ByVal mID_dot_tuyen As Integer) As DataTable
        Try
            Dim params(0) As SqlParameter
            ' The VB argument is named mID_dot_tuyen but is sent as "@ID_dot_tuyen", the same
            ' parameter name the BSKT loader near the top of the class uses.
            params(0) = New SqlParameter("@ID_dot_tuyen", mID_dot_tuyen)
            Return TELVILIOConnect.Connect.SelectTableSP("TS_XetTuyen_ChuyenDuLieuTrungTuyenSangNhapHoc", params)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
End Class
