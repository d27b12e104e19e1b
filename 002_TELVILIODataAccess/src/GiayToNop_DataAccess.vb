' Reads and writes records of documents handed in by a student, each keyed by a student ID (ID_sv)
' and a document ID (ID_giay_to). Every method packs its arguments into a SqlParameter array and
' passes it to a stored procedure: SelectTableSP for reads and ExecuteSP for writes, both imported
' from TELVILIOConnect.Connect. CheckExist_GiayToNop reports whether a pair already has a row.
' Insert_GiayToNop and Update_GiayToNop write a whole TELVILIOHoSoNop object. The two
' Delete_GiayToNop overloads target one pair or every row of a student.
Imports System
Imports TELVILIOConnect.Connect
Imports System.Data
Imports TELVILIO.Objects

Public Class GiayToNop_DataAccess
    ''' <summary>
    ''' Returns whatever table STU_GiayToNop_DaNop_Load_List produces for one student.
    ''' </summary>
    Public Function GiayToNop_DaNop(ByVal ID_sv As String) As DataTable
        Try
            Dim arrSqlParam(0) As SqlClient.SqlParameter
            arrSqlParam(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            Return SelectTableSP("STU_GiayToNop_DaNop_Load_List", arrSqlParam)
        Catch ex As Exception
            ' Any failure is re-thrown to the caller, so no error is swallowed here.
            Throw ex
        End Try
    End Function
    Public Function CheckExist_GiayToNop(ByVal ID_sv As String, ByVal ID_giay_to As Integer) As Boolean
        Try
            Dim arrSqlParam(1) As SqlClient.SqlParameter
            arrSqlParam(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            arrSqlParam(1) = New SqlClient.SqlParameter("@ID_giay_to", ID_giay_to)
            Dim dt As DataTable
            dt = SelectTableSP("STU_GiayToNop_CheckExist", arrSqlParam)
            ' Existence is judged only by row count: one or more rows gives True, and an empty
            ' table gives False.
            If dt.Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends all eight fields of the object, including ID_sv, and returns the integer from
    ''' ExecuteSP unchanged.
    ''' </summary>
    Public Function Insert_GiayToNop(ByVal obj As TELVILIO.Objects.TELVILIOHoSoNop) As Integer
        Try
            Dim arrSqlParam(7) As SqlClient.SqlParameter
            arrSqlParam(0) = New SqlClient.SqlParameter("@ID_giay_to", obj.ID_giay_to)
            arrSqlParam(1) = New SqlClient.SqlParameter("@Ghi_chu_nop", obj.Ghi_chu_nop)
            arrSqlParam(2) = New SqlClient.SqlParameter("@Ghi_chu_tra", obj.Ghi_chu_tra)
            arrSqlParam(3) = New SqlClient.SqlParameter("@Da_tra", obj.Da_tra)
            ' An unset Ngay_tra (equal to Nothing) is sent as DBNull.Value, so the procedure
            ' receives SQL NULL rather than a default value. Any other value is passed as is.
            If obj.Ngay_tra = Nothing Then
                arrSqlParam(4) = New SqlClient.SqlParameter("@Ngay_tra", DBNull.Value)
            Else
                arrSqlParam(4) = New SqlClient.SqlParameter("@Ngay_tra", obj.Ngay_tra)
            End If
            arrSqlParam(5) = New SqlClient.SqlParameter("@Ban_chinh", obj.Ban_chinh)
            arrSqlParam(6) = New SqlClient.SqlParameter("@Ban_sao", obj.Ban_sao)
            arrSqlParam(7) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)

            Return ExecuteSP("STU_GiayToNop_Insert", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends the same eight values as Insert_GiayToNop, in a different array order. ID_sv and
    ''' ID_giay_to come first.
    ''' </summary>
    Public Function Update_GiayToNop(ByVal obj As TELVILIO.Objects.TELVILIOHoSoNop) As Integer
        Try
            Dim arrSqlParam(7) As SqlClient.SqlParameter
            arrSqlParam(0) = New SqlClient.SqlParameter("@ID_sv", obj.ID_sv)
            arrSqlParam(1) = New SqlClient.SqlParameter("@ID_giay_to", obj.ID_giay_to)
            arrSqlParam(2) = New SqlClient.SqlParameter("@Ghi_chu_nop", obj.Ghi_chu_nop)
            arrSqlParam(3) = New SqlClient.SqlParameter("@Ghi_chu_tra", obj.Ghi_chu_tra)
            arrSqlParam(4) = New SqlClient.SqlParameter("@Da_tra", obj.Da_tra)
            If obj.Ngay_tra = Nothing Then
                arrSqlParam(5) = New SqlClient.SqlParameter("@Ngay_tra", DBNull.Value)
            Else
                arrSqlParam(5) = New SqlClient.SqlParameter("@Ngay_tra", obj.Ngay_tra)
            End If
            arrSqlParam(6) = New SqlClient.SqlParameter("@Ban_chinh", obj.Ban_chinh)
            arrSqlParam(7) = New SqlClient.SqlParameter("@Ban_sao", obj.Ban_sao)
            Return ExecuteSP("STU_GiayToNop_Update", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function Delete_GiayToNop(ByVal ID_sv As String, ByVal ID_giay_to As Integer) As Integer
        Try
            Dim arrSqlParam(1) As SqlClient.SqlParameter
            arrSqlParam(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            arrSqlParam(1) = New SqlClient.SqlParameter("@ID_giay_to", ID_giay_to)
            Return ExecuteSP("STU_GiayToNop_Delete", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This overload takes only ID_sv and calls STU_GiayToNop_Delete_All, so it covers all of that
    ''' student's rows rather than one ID_giay_to.
    ''' </summary>
    Public Function Delete_GiayToNop(ByVal ID_sv As String) As Integer
        Try
            Dim arrSqlParam(0) As SqlClient.SqlParameter
            arrSqlParam(0) = New SqlClient.SqlParameter("@ID_sv", ID_sv)
            Return ExecuteSP("STU_GiayToNop_Delete_All", arrSqlParam)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
