' Wraps the stored procedures for diploma verification records. Insert, update and delete return
' the Integer from ExecuteSP, and Load returns a DataTable from SelectTableSP. Insert and update
' read their values from a TELVILIOXacMinhVanBang object. Delete needs only ID_van_bang, which
' update also sends to pick the record and insert does not. No method keeps state, and each one
' rethrows any exception it catches.
Imports TELVILIO.Objects
Imports TELVILIOConnect.Connect

Public Class XacMinhVanBang_DataAccess

    Public Function XacMinhVanBang_Insert(obj As TELVILIOXacMinhVanBang) As Integer

        Try
            ' The (7) bound gives eight slots, matching the eight initializers. Adding or removing
            ' a field means changing the bound too.
            Dim parameter As System.Data.SqlClient.SqlParameter() = _
                New System.Data.SqlClient.SqlParameter(7) { _
                    New System.Data.SqlClient.SqlParameter("@ID_sv", obj.ID_sv), _
                    New System.Data.SqlClient.SqlParameter("@Noi_cap", obj.Noi_cap), _
                    New System.Data.SqlClient.SqlParameter("@So_hieu", obj.So_hieu), _
                    New System.Data.SqlClient.SqlParameter("@So_vao_so", obj.So_vao_so), _
                    New System.Data.SqlClient.SqlParameter("@isDa_xac_minh", obj.IsDa_xac_minh), _
                    New System.Data.SqlClient.SqlParameter("@File_dinh_kem", obj.File_dinh_kem), _
                    New System.Data.SqlClient.SqlParameter("@Ghi_chu", obj.Ghi_chu), _
                    New System.Data.SqlClient.SqlParameter("@He_dt_vb", obj.He_dt_vb)
                }

            Return ExecuteSP("STU_XacMinhVanBang_Insert", parameter)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function XacMinhVanBang_Update(obj As TELVILIOXacMinhVanBang) As Integer

        Try
            ' Also eight parameters: @ID_van_bang takes the place of @He_dt_vb from the insert
            ' list, so the education type is not changed by this call.
            Dim parameter As System.Data.SqlClient.SqlParameter() = _
                New System.Data.SqlClient.SqlParameter(7) { _
                    New System.Data.SqlClient.SqlParameter("@ID_van_bang", obj.ID_van_bang), _
                    New System.Data.SqlClient.SqlParameter("@ID_sv", obj.ID_sv), _
                    New System.Data.SqlClient.SqlParameter("@Noi_cap", obj.Noi_cap), _
                    New System.Data.SqlClient.SqlParameter("@So_hieu", obj.So_hieu), _
                    New System.Data.SqlClient.SqlParameter("@So_vao_so", obj.So_vao_so), _
                    New System.Data.SqlClient.SqlParameter("@isDa_xac_minh", obj.IsDa_xac_minh), _
                    New System.Data.SqlClient.SqlParameter("@File_dinh_kem", obj.File_dinh_kem), _
                    New System.Data.SqlClient.SqlParameter("@Ghi_chu", obj.Ghi_chu)
                }

            Return ExecuteSP("STU_XacMinhVanBang_Update", parameter)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Takes the record key as an Integer and sends it as the only parameter.
    ''' </summary>
    Public Function XacMinhVanBang_Delete(ID_van_bang As Integer) As Integer
        Try
            Dim parameter As System.Data.SqlClient.SqlParameter() = _
                New System.Data.SqlClient.SqlParameter(0) { _
                    New System.Data.SqlClient.SqlParameter("@ID_van_bang", ID_van_bang)
                }

            Return ExecuteSP("STU_XacMinhVanBang_Delete", parameter)
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    Public Function XacMinhVanBang_Load(ID_lops As String) As DataTable

        Try
            Dim parameter As System.Data.SqlClient.SqlParameter() = _
               New System.Data.SqlClient.SqlParameter(0) { _
                   New System.Data.SqlClient.SqlParameter("@ID_lops", ID_lops)
               }

            Return SelectTableSP("STU_XacMinhVanBang_Load", parameter)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
