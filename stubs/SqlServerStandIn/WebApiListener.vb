' Stand-in for SQL Server and the school's web API, for tests and the example; it hands the SQL work
' to SQLite (SqlEngine). This file is the web API side: the Api/ routes that the dormitory
' data-access classes call, each running the stored procedure that the same method's database
' branch calls, with the parameters taken by name from the query string and the JSON body.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Friend Class WebApiListener
    ''' <summary>"METHOD path" of each route and its procedure. The query names are the procedure's parameter names.</summary>
    Private Shared ReadOnly Routes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"GET Api/DanhSachDangKyVeSinh/Load", "STU_KTX_DanhSachDangKyVeSinh_Load"},
        {"GET Api/DanhSachDangKyVeSinh/Update", "STU_KTX_DanhSachDangKyVeSinh_Update"},
        {"POST Api/ThietBiPhongYeuCauSua/CapNhat", "STU_KTX_ThietBi_Phong_YeuCauSua_CapNhat"},
        {"GET Api/ThietBiPhongYeuCauSua/Load", "STU_KTX_ThietBi_Phong_YeuCauSua_Load"},
        {"GET Api/ChotTienDienNuoc/CheckThoiGian", "STU_KTX_TienDienNuoc_CheckThoiGian"},
        {"GET Api/ChotTienDienNuoc/ChotTienDienNuoc", "STU_KTX_TienDienNuoc_TinhTienDienNuoc"},
        {"GET Api/ChotTienDienNuoc/Load", "STU_KTX_TienDienNuoc_Load"},
        {"GET Api/ChotTienDienNuoc/Unlock_Lock", "STU_KTX_TienDienNuoc_Unlock_Lock"},
        {"GET Api/DanhMucThietBiPhong/DanhMucThietBiPhong_Not_Exists", "STU_KTX_DanhMucThietBi_Not_Exists_Phong"},
        {"GET Api/DanhMucThietBiPhong/DanhMucThietBiPhong_Exists", "STU_KTX_DanhMucThietBi_Exists_Phong"},
        {"DELETE Api/DanhMucThietBiPhong/Delete", "STU_KTX_DanhMuc_ThietBi_Phong_Delete"},
        {"POST Api/DanhMucThietBiPhong/Insert", "STU_KTX_DanhMuc_ThietBi_Phong_Insert"},
        {"GET Api/ChotTienPhong/Load", "STU_KTX_TienPhong_Load"},
        {"GET Api/ChotTienPhong/CheckThoiGian", "STU_KTX_TienPhong_CheckThoiGian"},
        {"GET Api/ChotTienPhong/ChotTienPhong", "STU_KTX_TienPhong_TinhTienPhong"},
        {"GET Api/ChotTienPhong/Unlock_Lock", "STU_KTX_TienPhong_Unlock_Lock"}}

    Private ReadOnly engine As SqlEngine
    Private ReadOnly listener As New HttpListener()

    Public Sub New(engine As SqlEngine, port As Integer)
        Me.engine = engine
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim serveThread As New Thread(AddressOf Serve) With {.IsBackground = True}
        serveThread.Start()
    End Sub

    Public Sub [Stop]()
        If listener.IsListening Then listener.Close()
    End Sub

    Private Sub Serve()
        Try
            Do
                Answer(listener.GetContext())
            Loop
        Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
            ' The listener was stopped.
        End Try
    End Sub

    ''' <summary>Runs the route's procedure and answers its first result set as a JSON array of rows; an error gives 500 and its message.</summary>
    Private Sub Answer(context As HttpListenerContext)
        Dim request = context.Request
        Dim status = 200
        Dim contentType = "application/json"
        Dim body As String
        Try
            Dim procedure As String = Nothing
            If Not Routes.TryGetValue(request.HttpMethod & " " & request.Url.AbsolutePath.TrimStart("/"c), procedure) Then
                Throw New KeyNotFoundException("No route " & request.HttpMethod & " " & request.Url.AbsolutePath)
            End If
            Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each key As String In request.QueryString.Keys
                If key Is Nothing Then Continue For
                Dim text = request.QueryString(key)
                values("@" & key) = If(text = "", Nothing, text)
            Next
            Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
                Dim json = reader.ReadToEnd()
                Dim item = If(json.Trim() = "", Nothing, TryCast(JToken.Parse(json), JObject))
                If item IsNot Nothing Then
                    For Each field In item.Properties().Where(Function(p) engine.DeclaresParameter(procedure, "@" & p.Name))
                        values("@" & field.Name) = If(TypeOf field.Value Is JValue, CType(field.Value, JValue).Value, field.Value.ToString())
                    Next
                End If
            End Using
            body = RowsAsJson(engine.RunProcedure(procedure, values))
        Catch ex As Exception
            status = If(TypeOf ex Is KeyNotFoundException, 404, 500)
            contentType = "text/plain"
            body = ex.Message
        End Try
        Dim data = Encoding.UTF8.GetBytes(body)
        context.Response.StatusCode = status
        context.Response.ContentType = contentType & "; charset=utf-8"
        context.Response.ContentLength64 = data.Length
        context.Response.OutputStream.Write(data, 0, data.Length)
        context.Response.Close()
    End Sub

    ''' <summary>The first result set as [{"column": value, ...}, ...], dates as yyyy-MM-ddTHH:mm:ss.</summary>
    Private Shared Function RowsAsJson(results As List(Of StatementResult)) As String
        Dim rows As New JArray()
        Dim first = results.FirstOrDefault(Function(r) r.Columns IsNot Nothing)
        If first IsNot Nothing Then
            For Each row In first.Rows
                Dim item As New JObject()
                For i = 0 To row.Length - 1
                    Dim value = row(i)
                    If TypeOf value Is DateTime Then value = CDate(value).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
                    item(first.Columns(i).Name) = If(IsDBNull(value), JValue.CreateNull(), New JValue(value))
                Next
                rows.Add(item)
            Next
        End If
        Return rows.ToString(Formatting.None)
    End Function
End Class
