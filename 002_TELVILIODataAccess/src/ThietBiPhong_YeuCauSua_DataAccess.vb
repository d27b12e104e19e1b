''' <summary>
''' Saves one request object identified by ID_yeu_cau and loads the requests for an ID_phong_ktx,
''' each through a stored procedure or CallApi as API.mdlCommon.useAPI decides.
''' </summary>
Public Class ThietBiPhong_YeuCauSua_DataAccess

    Public Function ThietBiPhong_YeuCauSua_CapNhat(ByVal obj As Objects.TELVILIOThietBiPhong_YeuCauSua) As Integer
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(4) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("@ID_yeu_cau", obj.ID_yeu_cau)
                args(1) = New SqlClient.SqlParameter("@isDa_sua", obj.IsDa_sua)
                args(2) = New SqlClient.SqlParameter("@ID_cb", obj.ID_cb)
                ' Comparing with Nothing tests for the default value of Ngay_hoan_thanh's type,
                ' which is then sent as SQL NULL; in API mode the object is posted whole, so this
                ' mapping does not apply there.
                If obj.Ngay_hoan_thanh = Nothing Then
                    args(3) = New SqlClient.SqlParameter("@Ngay_hoan_thanh", DBNull.Value)
                Else
                    args(3) = New SqlClient.SqlParameter("@Ngay_hoan_thanh", obj.Ngay_hoan_thanh)
                End If
                args(4) = New SqlClient.SqlParameter("@Ghi_chu", obj.Ghi_chu)
                Return TELVILIOConnect.Connect.ExecuteSP("STU_KTX_ThietBi_Phong_YeuCauSua_CapNhat", args)
            Else
                Return New API.API_KTX.CallApi("Api/ThietBiPhongYeuCauSua/CapNhat", obj, 2).Identity
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function ThietBiPhong_YeuCauSua_Load(ByVal ID_phong_ktx As Integer) As DataTable
        Try
            If Not API.mdlCommon.useAPI Then
                Dim args(0) As SqlClient.SqlParameter
                args(0) = New SqlClient.SqlParameter("@ID_phong_ktx", ID_phong_ktx)

                Return TELVILIOConnect.Connect.SelectTableSP("STU_KTX_ThietBi_Phong_YeuCauSua_Load", args)
            Else
                ' Here the query key is spelled ID_phong_KTX, differing in case from the method's
                ' parameter name.
                Return New API.API_KTX.CallApi("Api/ThietBiPhongYeuCauSua/Load?ID_phong_KTX=" & ID_phong_ktx, "", 1).GetDataTableFromJson
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
