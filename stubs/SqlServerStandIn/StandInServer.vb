' Stand-in for SQL Server and the school's web API, for tests and the example; it hands the SQL work
' to SQLite. Neither server can be had here: this program loads the Database folder into an
' in-memory SQLite database and answers System.Data.SqlClient (TdsListener) and the web API client
' (WebApiListener) from it.
'
'   mono SqlServerStandIn.exe <DatabaseFolder> <sqlPort> [<httpPort>]
'
' Port 0, or no httpPort, takes a free port; the ports in use are printed. It runs until killed.

''' <summary>The stand-in, started in-process by the tests or from the command line by Main.</summary>
Public Class StandInServer
    Implements IDisposable

    Private ReadOnly engine As SqlEngine
    Private tds As TdsListener
    Private web As WebApiListener
    Private webPort As Integer

    ''' <summary>Loads the Database folder (002_TELVILIODataAccess/Database) into a new in-memory database.</summary>
    Public Sub New(databaseFolder As String)
        engine = New SqlEngine(databaseFolder)
    End Sub

    ''' <summary>Listens on 127.0.0.1: TDS on sqlPort, HTTP on httpPort (0 takes a free port).</summary>
    Public Sub Start(sqlPort As Integer, httpPort As Integer)
        tds = New TdsListener(engine, sqlPort)
        If httpPort = 0 Then
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            httpPort = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
        End If
        web = New WebApiListener(engine, httpPort)
        webPort = httpPort
    End Sub

    Public ReadOnly Property SqlPort As Integer
        Get
            Return tds.Port
        End Get
    End Property

    Public ReadOnly Property HttpPort As Integer
        Get
            Return webPort
        End Get
    End Property

    ''' <summary>The connection string for System.Data.SqlClient.</summary>
    Public ReadOnly Property ConnectionString As String
        Get
            Return "Data Source=127.0.0.1," & SqlPort & ";Initial Catalog=TELVILIO;User ID=sa;Password=x;Encrypt=False"
        End Get
    End Property

    ''' <summary>The web API's base address, ending in a slash.</summary>
    Public ReadOnly Property ApiAddress As String
        Get
            Return "http://127.0.0.1:" & HttpPort & "/"
        End Get
    End Property

    Public Sub [Stop]()
        If tds IsNot Nothing Then tds.Stop()
        If web IsNot Nothing Then web.Stop()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
        engine.Dispose()
    End Sub
End Class

Module Program
    Sub Main(args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: mono SqlServerStandIn.exe <DatabaseFolder> <sqlPort> [<httpPort>]")
            Environment.Exit(2)
        End If
        Dim server As New StandInServer(args(0))
        server.Start(CInt(args(1)), If(args.Length > 2, CInt(args(2)), 0))
        Console.WriteLine("SQL Server stand-in on 127.0.0.1," & server.SqlPort & ": " & server.ConnectionString)
        Console.WriteLine("Web API stand-in on " & server.ApiAddress)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
