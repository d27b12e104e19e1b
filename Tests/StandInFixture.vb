Imports System.IO
Imports System.Data.SqlClient
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the stand-in (stubs/SqlServerStandIn) on free ports with the Database folder loaded, and points
''' Connect and the API client at it. One per test class, so each class starts from empty tables; the
''' test classes run one at a time, since Connect's settings are global.
''' </summary>
Public Class StandInFixture
    Implements IDisposable

    Private ReadOnly mServer As SqlServerStandIn.StandInServer

    Public Sub New()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(folder, "002_TELVILIODataAccess", "Database"))
            folder = Path.GetDirectoryName(folder.TrimEnd(Path.DirectorySeparatorChar))
        End While
        mServer = New SqlServerStandIn.StandInServer(Path.Combine(folder, "002_TELVILIODataAccess", "Database"))
        mServer.Start(0, 0)
        TELVILIOConnect.Connect.gDBType = TELVILIOConnect.Connect.Enum_DBType.SqlClient
        TELVILIOConnect.Connect.gConnectionString = mServer.ConnectionString
        API.mdlCommon.useAPI = False
        API.mdlCommon.urlAPI = mServer.ApiAddress
    End Sub

    ''' <summary>
    ''' Runs a T-SQL batch, for rows that no call of the project writes.
    ''' </summary>
    Public Sub Seed(ByVal sql As String)
        Using cn As New SqlConnection(TELVILIOConnect.Connect.gConnectionString), cmd As New SqlCommand(sql, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mServer.Dispose()
    End Sub
End Class
