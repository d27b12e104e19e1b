''' <summary>
''' Sends closing requests scoped to a Hoc_ky number and a Nam_hoc string, optionally narrowed to
''' one ID_svs value, along a stored-procedure path or a CallApi path chosen by API.mdlCommon.useAPI
''' on each call. Load returns a DataTable, and the other three methods return an Integer taken from
''' ExecuteSP or from the response's Identity. Stored-procedure parameter names and query keys
''' correspond by name (Hoc_ky_chot, Nam_hoc_chot, ID_svs, Ngay_chot, Tu_ngay_thu, Lock), so a
''' rename has to be made in both branches.
''' </summary>
Public Class ChotTienPhong_DataAccess
    Public Function Load(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String) As DataTable
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(1) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("Hoc_ky_chot", Hoc_ky)
                args(1) = New SqlClient.SqlParameter("Nam_hoc_chot", Nam_hoc)

                Return TELVILIOConnect.Connect.SelectTableSP("STU_KTX_TienPhong_Load", args)
            Else
                Return New API.API_KTX.CallApi("Api/ChotTienPhong/Load?Hoc_ky_chot=" & Hoc_ky & "&Nam_hoc_chot=" & Nam_hoc, "", 1).GetDataTableFromJson
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ID_svs defaults to an empty string and is sent as that string rather than as a database
    ''' null, so in API mode the query then ends with an empty ID_svs= value.
    ''' </summary>
    Public Function CheckThoiGian(ByVal Hoc_ky As Integer, ByVal Nam_hoc As String, Optional ByVal ID_svs As String = "") As Integer
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(2) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("Hoc_ky_chot", Hoc_ky)
                args(1) = New SqlClient.SqlParameter("Nam_hoc_chot", Nam_hoc)
                args(2) = New SqlClient.SqlParameter("ID_svs", ID_svs)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_TienPhong_CheckThoiGian", args)
            Else
                Return New API.API_KTX.CallApi("Api/ChotTienPhong/CheckThoiGian?Hoc_ky_chot=" & Hoc_ky & "&Nam_hoc_chot=" & Nam_hoc & "&ID_svs=" & ID_svs, "", 1).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ChotTienPhong(ByVal Tu_ngay_thu As Date?, ByVal Ngay_chot As Date, ByVal Hoc_ky As Integer, ByVal Nam_hoc As String, Optional ByVal ID_svs As String = "") As Integer
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(4) As SqlClient.SqlParameter
                ' A missing start date becomes DBNull.Value because a SqlParameter whose value is
                ' Nothing is treated as not supplied, while DBNull sends an explicit SQL NULL.
                If Not Tu_ngay_thu.HasValue Then
                    args(0) = New SqlClient.SqlParameter("@Tu_ngay_thu", DBNull.Value)
                Else
                    args(0) = New SqlClient.SqlParameter("@Tu_ngay_thu", Tu_ngay_thu)
                End If

                args(1) = New SqlClient.SqlParameter("@Ngay_chot", Ngay_chot)
                args(2) = New SqlClient.SqlParameter("@Hoc_ky_chot", Hoc_ky)
                args(3) = New SqlClient.SqlParameter("@Nam_hoc_chot", Nam_hoc)
                args(4) = New SqlClient.SqlParameter("@ID_svs", ID_svs)

                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_TienPhong_TinhTienPhong", args)
            Else
                Dim Tu_ngay_thu_string As String
                ' In API mode a missing start date stays Nothing, which Visual Basic concatenates
                ' as an empty string, so the query carries Tu_ngay_thu= with no value.
                If Not Tu_ngay_thu.HasValue Then
                    Tu_ngay_thu_string = Nothing
                Else
                    Tu_ngay_thu_string = Tu_ngay_thu.Value.ToString("yyyy-MM-dd")
                End If
                Return New API.API_KTX.CallApi("Api/ChotTienPhong/ChotTienPhong?Tu_ngay_thu=" & Tu_ngay_thu_string & "&Ngay_chot=" & Ngay_chot.ToString("yyyy-MM-dd") & "&Hoc_ky_chot=" & Hoc_ky & "&Nam_hoc_chot=" & Nam_hoc & "&ID_svs=" & ID_svs, "", 1).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Unlock_Lock(ByVal Hoc_ky As Integer, Nam_hoc As String, ByVal ID_svs As String, ByVal isLock As Boolean) As Integer
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(3) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("@Hoc_ky_chot", Hoc_ky)
                args(1) = New SqlClient.SqlParameter("@Nam_hoc_chot", Nam_hoc)
                args(2) = New SqlClient.SqlParameter("@ID_svs", ID_svs)
                ' isLock is sent under the name Lock in both branches, and the API query spells it
                ' True or False.
                args(3) = New SqlClient.SqlParameter("@Lock", isLock)


                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_TienPhong_Unlock_Lock", args)
            Else
                ' The query keys come in a different order from the SQL parameters, which does not
                ' matter because both are matched by name.
                Return New API.API_KTX.CallApi("Api/ChotTienPhong/Unlock_Lock?Hoc_ky_chot=" & Hoc_ky & "&ID_svs=" & ID_svs & "&Nam_hoc_chot=" & Nam_hoc & "&Lock=" & IIf(isLock, "True", "False"), "", 1).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
