''' <summary>
''' Lists, inserts, updates and deletes rows through stored procedures only, with no
''' API.mdlCommon.useAPI branch, so every call here needs a direct database connection. Update and
''' Insert map the same five fields from the object. Update also takes the row id as a separate
''' argument instead of reading it from obj.
''' </summary>
Public Class KhoanNopGiayBao_DataAccess
    Public Function KhoanNopGiayBao_Load_List() As DataTable
        Try
            Return TELVILIOConnect.Connect.SelectTableSP("STU_KhoanNopGiayBao_Load_List")

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function Update_KhoanNopGiayBao(obj As TELVILIO.Objects.KhoanNopGiayBao, Id_khoan_nop As Integer) As Integer
        Try
            Dim args(5) As SqlClient.SqlParameter
            args(0) = New SqlClient.SqlParameter("@Id_khoan_nop", Id_khoan_nop)
            args(1) = New SqlClient.SqlParameter("@Ten_khoan_nop", obj.Ten_khoan_nop)
            args(2) = New SqlClient.SqlParameter("@Noi_dung", obj.Noi_dung)
            args(3) = New SqlClient.SqlParameter("@Nam_nhap_hoc", obj.Nam_nhap_hoc)
            args(4) = New SqlClient.SqlParameter("@Id_he", obj.Id_he)
            ' The object's Nganh_tuyen_sinh property is bound to the @Id_chuyen_nganh parameter,
            ' and Insert repeats the same mapping.
            args(5) = New SqlClient.SqlParameter("@Id_chuyen_nganh", obj.Nganh_tuyen_sinh)
            Return TELVILIOConnect.Connect.ExecuteSP("STU_KhoanNopGiayBao_Update", args)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Insert_KhoanNopGiayBao(obj As TELVILIO.Objects.KhoanNopGiayBao) As Integer
        Try
            Dim args(4) As SqlClient.SqlParameter
            args(0) = New SqlClient.SqlParameter("@Ten_khoan_nop", obj.Ten_khoan_nop)
            args(1) = New SqlClient.SqlParameter("@Noi_dung", obj.Noi_dung)
            args(2) = New SqlClient.SqlParameter("@Nam_nhap_hoc", obj.Nam_nhap_hoc)
            args(3) = New SqlClient.SqlParameter("@Id_he", obj.Id_he)
            args(4) = New SqlClient.SqlParameter("@Id_chuyen_nganh", obj.Nganh_tuyen_sinh)
            Return TELVILIOConnect.Connect.ExecuteSP("STU_KhoanNopGiayBao_Insert", args)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function KhoanNopGiayBao_DEL(mId_khoan_nop As Integer) As DataTable
        Try
            Dim args(0) As SqlClient.SqlParameter
            args(0) = New SqlClient.SqlParameter("@Id_khoan_nop", mId_khoan_nop)
            ' The delete runs through SelectTableSP, so the caller receives whatever result set
            ' the procedure selects rather than an affected-row count.
            Return TELVILIOConnect.Connect.SelectTableSP("STU_KhoanNopGiayBao_Del", args)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
