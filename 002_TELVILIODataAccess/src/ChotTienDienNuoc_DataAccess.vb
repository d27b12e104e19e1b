' Exposes four operations keyed by a closing date or by month and year, and each one runs either a
' stored procedure through TELVILIOConnect.Connect or an HTTP call through CallApi. The branch is
' picked on every call from the shared flag API.mdlCommon.useAPI, so changing that flag redirects
' all later calls without creating a new object. The class keeps no state of its own, and each
' method rethrows whatever either path raises.
Imports API.API_KTX

Public Class ChotTienDienNuoc_DataAccess
    Public Function CheckThoiGian(ByVal Ngay_chot As Date) As Integer
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(0) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("Ngay_chot", Ngay_chot)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_TienDienNuoc_CheckThoiGian", args)
            Else
                ' In API mode the date goes into the query string as yyyy-MM-dd, so any time of
                ' day is dropped, while the SQL path passes the full Date value.
                Return New CallApi("Api/ChotTienDienNuoc/CheckThoiGian?Ngay_chot=" & Ngay_chot.ToString("yyyy-MM-dd"), "", 1).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Function ChotTienDienNuoc(ByVal Ngay_chot As Date) As Boolean
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(0) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("Ngay_chot", Ngay_chot)
                ' The result of ExecuteSP is converted implicitly to the Boolean return type, and
                ' Identity is converted the same way on the API branch.
                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_TienDienNuoc_TinhTienDienNuoc", args)
            Else
                Return New CallApi("Api/ChotTienDienNuoc/ChotTienDienNuoc?Ngay_chot=" & Ngay_chot.ToString("yyyy-MM-dd"), "", 1).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Function Load(ByVal Thang As Integer, ByVal Nam As Integer) As DataTable
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(1) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("Thang", Thang)
                args(1) = New SqlClient.SqlParameter("Nam", Nam)
                Return TELVILIOConnect.Connect.SelectTableSP("STU_KTX_TienDienNuoc_Load", args)
            Else
                Return New CallApi("Api/ChotTienDienNuoc/Load?Thang=" & Thang & "&Nam=" & Nam, "", 1).GetDataTableFromJson
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function Unlock_Lock(ByVal Thang As Integer, ByVal Nam As Integer, ByVal isLock As Boolean) As Boolean
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(2) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("Thang", Thang)
                args(1) = New SqlClient.SqlParameter("Nam", Nam)
                args(2) = New SqlClient.SqlParameter("isLock", isLock)

                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_TienDienNuoc_Unlock_Lock", args)
            Else
                ' The flag is written into the query as the lowercase text true or false.
                Return New CallApi("Api/ChotTienDienNuoc/Unlock_Lock?Thang=" & Thang & "&Nam=" & Nam & "&isLock=" & IIf(isLock, "true", "false"), "", 1).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
