''' <summary>
''' Loads the rows for one ID_dot_ve_sinh and sets the isHoan_thanh flag for one ID_sv within it,
''' through a stored procedure or CallApi as API.mdlCommon.useAPI decides.
''' </summary>
Public Class DanhSachDangKyVeSinh_DataAccess

    Public Function DanhSachDangKyVeSinh_Load(ByVal ID_dot_ve_sinh As Integer) As DataTable
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(0) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("@ID_dot_ve_sinh", ID_dot_ve_sinh)

                Return TELVILIOConnect.Connect.SelectTableSP("STU_KTX_DanhSachDangKyVeSinh_Load", args)
            Else
                Return New API.API_KTX.CallApi("Api/DanhSachDangKyVeSinh/Load?ID_dot_ve_sinh=" & ID_dot_ve_sinh, "", 1).GetDataTableFromJson
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function DanhSachDangKyVeSinh_Update(ByVal ID_dot_ve_sinh As Integer, ByVal ID_sv As String, ByVal isHoan_thanh As Boolean) As Integer
        Try
            ' The inner and outer Try blocks both only rethrow, so the nesting does not change
            ' what the caller sees.
            Try
                If Not API.mdlCommon.useAPI Then
                    Dim args(2) As SqlClient.SqlParameter
                    args(0) = New SqlClient.SqlParameter("@ID_dot_ve_sinh", ID_dot_ve_sinh)
                    args(1) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
                    args(2) = New SqlClient.SqlParameter("@isHoan_thanh", isHoan_thanh)

                    Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_DanhSachDangKyVeSinh_Update", args)
                Else
                    ' The Boolean is concatenated directly, so Visual Basic writes it into the
                    ' query as True or False.
                    Return New API.API_KTX.CallApi("Api/DanhSachDangKyVeSinh/Update?ID_dot_ve_sinh=" & ID_dot_ve_sinh & "&ID_sv=" & ID_sv & "&isHoan_thanh=" & isHoan_thanh, "", 1).Identity
                End If
            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
