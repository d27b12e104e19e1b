Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OracleClient

Namespace Global.TELVILIOConnect
    ''' <summary>
    ''' The database connection that every data-access class uses. The caller sets gConnectionString,
    ''' and gDBType when the database is Oracle. Each call opens its own connection, runs one stored
    ''' procedure or one SQL text, and closes the connection again.
    ''' </summary>
    Public Module Connect
        Public Enum Enum_DBType
            SqlClient = 0
            OracleClient = 1
        End Enum

        Public gDBType As Enum_DBType = Enum_DBType.SqlClient
        Public gConnectionString As String

        Private Function NewCommand(ByVal text As String, ByVal type As CommandType, ByVal parameters() As DbParameter) As DbCommand
            Dim cn As DbConnection
            If gDBType = Enum_DBType.SqlClient Then
                cn = New SqlConnection(gConnectionString)
            Else
                cn = New OracleConnection(gConnectionString)
            End If
            Dim cmd As DbCommand = cn.CreateCommand()
            cmd.CommandText = text
            cmd.CommandType = type
            If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters)
            Return cmd
        End Function

        ''' <summary>
        ''' Fills a DataTable with the first result set, then frees the command's parameters so that
        ''' the caller may send them again.
        ''' </summary>
        Private Function Fill(ByVal cmd As DbCommand) As DataTable
            Dim da As DbDataAdapter
            If gDBType = Enum_DBType.SqlClient Then
                da = New SqlDataAdapter(CType(cmd, SqlCommand))
            Else
                da = New OracleDataAdapter(CType(cmd, OracleCommand))
            End If
            Try
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            Finally
                cmd.Parameters.Clear()
                cmd.Connection.Dispose()
            End Try
        End Function

        Public Function SelectTable(ByVal sql As String) As DataTable
            Return Fill(NewCommand(sql, CommandType.Text, Nothing))
        End Function

        Public Function SelectTableSP(ByVal spName As String, ByVal ParamArray parameters() As DbParameter) As DataTable
            Return Fill(NewCommand(spName, CommandType.StoredProcedure, parameters))
        End Function

        ''' <summary>
        ''' Returns the first cell of the first row that the procedure selects (a new id, a count of
        ''' rows changed or a check's answer), or 0 when it selects none.
        ''' </summary>
        Public Function ExecuteSP(ByVal spName As String, ByVal ParamArray parameters() As DbParameter) As Integer
            Dim cmd As DbCommand = NewCommand(spName, CommandType.StoredProcedure, parameters)
            Try
                cmd.Connection.Open()
                Dim value As Object = cmd.ExecuteScalar()
                If value Is Nothing OrElse IsDBNull(value) Then Return 0
                Return Convert.ToInt32(value)
            Finally
                cmd.Parameters.Clear()
                cmd.Connection.Dispose()
            End Try
        End Function
    End Module
End Namespace
