''' <summary>
''' Lists the rows that do and do not exist for a room id ID_phong_ktx, deletes by that id, and
''' inserts one row from an object. Each call goes through a stored procedure or CallApi, depending
''' on API.mdlCommon.useAPI. The two lookups return DataTables, and Delete and Insert return the
''' Integer from ExecuteSP or Identity.
''' </summary>
Public Class DanhMucThietBiPhong_DataAccess

    Public Function DanhMucThietBiPhong_Not_Exists(ByVal ID_phong_ktx As Integer) As DataTable
        ' This method has no Try block, but the other methods' blocks only rethrow, so exceptions
        ' reach the caller the same way.
        If Not API.mdlCommon.useAPI Then
            Dim args(0) As SqlClient.SqlParameter
            args(0) = New SqlClient.SqlParameter("@ID_phong_ktx", ID_phong_ktx)

            Return TELVILIOConnect.Connect.SelectTableSP("STU_KTX_DanhMucThietBi_Not_Exists_Phong", args)
        Else
            Return New API.API_KTX.CallApi("Api/DanhMucThietBiPhong/DanhMucThietBiPhong_Not_Exists?ID_phong_ktx=" & ID_phong_ktx, "", 1).GetDataTableFromJson
        End If
    End Function

    ''' <summary>
    ''' ID_phong_ktx is a String here, so this SQL parameter is typed from a string value, not from
    ''' an integer as in the sibling methods.
    ''' </summary>
    Public Function DanhMucThietBiPhong_Exists(ByVal ID_phong_ktx As String) As DataTable
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(0) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("@ID_phong_ktx", ID_phong_ktx)

                Return TELVILIOConnect.Connect.SelectTableSP("STU_KTX_DanhMucThietBi_Exists_Phong", args)
            Else
                Return New API.API_KTX.CallApi("Api/DanhMucThietBiPhong/DanhMucThietBiPhong_Exists?ID_phong_ktx=" & ID_phong_ktx, "", 1).GetDataTableFromJson
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Public Function DanhMucThietBiPhong_Delete(ByVal ID_phong_ktx As Integer) As Integer
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(0) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("@ID_phong_ktx", ID_phong_ktx)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_DanhMuc_ThietBi_Phong_Delete", args)
            Else
                ' Delete passes 4 as the third CallApi argument where the reads pass 1, so it is
                ' issued in a different call mode.
                Return New API.API_KTX.CallApi("Api/DanhMucThietBiPhong/Delete?ID_phong_ktx=" & ID_phong_ktx, "", 4).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function DanhMucThietBiPhong_Insert(ByVal obj As Objects.DanhMucThietBiPhongKTX) As Integer
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(3) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("@ID_thiet_bi", obj.ID_thiet_bi)
                args(1) = New SqlClient.SqlParameter("@ID_phong_ktx", obj.ID_phong_ktx)
                args(2) = New SqlClient.SqlParameter("@So_luong", obj.So_luong)
                args(3) = New SqlClient.SqlParameter("@Don_gia", obj.Don_gia)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_DanhMuc_ThietBi_Phong_Insert", args)
            Else
                ' In API mode the whole object is sent with mode 2, whereas the SQL path forwards
                ' only ID_thiet_bi, ID_phong_ktx, So_luong and Don_gia.
                Return New API.API_KTX.CallApi("Api/DanhMucThietBiPhong/Insert", obj, 2).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
