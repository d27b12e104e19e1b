Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Global.API
    ''' <summary>
    ''' Set by the caller: whether the dormitory classes use the school's web API instead of the
    ''' database, and the API's base address, to which each call's url is added.
    ''' </summary>
    Public Module mdlCommon
        Public useAPI As Boolean
        Public urlAPI As String
    End Module

    Namespace API_KTX
        ''' <summary>
        ''' One call of the school's web API, sent when the object is made. method 1 is GET, 2 is POST
        ''' with body as JSON, 4 is DELETE. The answer is a JSON array of rows.
        ''' </summary>
        Public Class CallApi
            Private ReadOnly mJson As String

            Public Sub New(ByVal url As String, ByVal body As Object, ByVal method As Integer)
                Using client As New WebClient()
                    client.Encoding = Text.Encoding.UTF8
                    Dim address As String = mdlCommon.urlAPI.TrimEnd("/"c) & "/" & url.TrimStart("/"c)
                    Select Case method
                        Case 2
                            client.Headers(HttpRequestHeader.ContentType) = "application/json"
                            mJson = client.UploadString(address, "POST", JsonConvert.SerializeObject(body))
                        Case 4
                            mJson = client.UploadString(address, "DELETE", "")
                        Case Else
                            mJson = client.DownloadString(address)
                    End Select
                End Using
            End Sub

            ''' <summary>
            ''' The first value of the first row as an Integer, or 0 when there is no row: the same
            ''' meaning as Connect.ExecuteSP.
            ''' </summary>
            Public ReadOnly Property Identity As Integer
                Get
                    Dim rows As JArray = JArray.Parse(mJson)
                    If rows.Count = 0 Then Return 0
                    Dim first As JToken = CType(rows(0), JObject).PropertyValues().FirstOrDefault()
                    If first Is Nothing OrElse first.Type = JTokenType.Null Then Return 0
                    Return Convert.ToInt32(CType(first, JValue).Value)
                End Get
            End Property

            Public Function GetDataTableFromJson() As DataTable
                Return JsonConvert.DeserializeObject(Of DataTable)(mJson)
            End Function
        End Class
    End Namespace
End Namespace
