' Stand-in for the hospital's web API, which cannot be had here. It answers the one request
' that the module makes, GET hmconsultants/getdata?id=...&text=..., from the hmconsultants table
' of the hospital's database, and no other.
' Usage: WebAPIStub.exe <listen prefix, e.g. http://127.0.0.1:5081/> <connection string>
Imports System.Net
Imports System.Text
Imports MySqlConnector
Imports Newtonsoft.Json

Module WebAPIStub
    Sub Main(ByVal args As String())
        Dim listener As New HttpListener

        listener.Prefixes.Add(args(0))
        listener.Start()
        Console.WriteLine("Web API stand-in listening on " & args(0))
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                If ctx.Request.HttpMethod = "GET" AndAlso ctx.Request.Url.AbsolutePath.TrimEnd("/"c).EndsWith("/hmconsultants/getdata") Then
                    Answer(ctx.Response, 200, JsonConvert.SerializeObject(Consultants(args(1), Val(ctx.Request.QueryString("id")), If(ctx.Request.QueryString("text"), ""))))
                Else
                    Answer(ctx.Response, 404, "[]")
                End If
            Catch ex As Exception
                Answer(ctx.Response, 500, JsonConvert.SerializeObject(ex.Message))
            End Try
        Loop
    End Sub

    ' All consultants by name for id 0, else the one with that consid; a text narrows to the
    ' names that contain it.
    Private Function Consultants(ByVal sConnStr As String, ByVal nId As Long, ByVal sText As String) As DataTable
        Dim dtItems As New DataTable

        Using cn As New MySqlConnection(sConnStr), da As New MySqlDataAdapter("select consid,consname from hmconsultants where (@id=0 or consid=@id) and (@text='' or consname like concat('%',@text,'%')) order by consname", cn)
            da.SelectCommand.Parameters.AddWithValue("@id", nId)
            da.SelectCommand.Parameters.AddWithValue("@text", sText)
            da.Fill(dtItems)
        End Using
        Return dtItems
    End Function

    Private Sub Answer(ByVal res As HttpListenerResponse, ByVal nStatus As Integer, ByVal sBody As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(sBody)

        res.StatusCode = nStatus
        res.ContentType = "application/json; charset=utf-8"
        res.OutputStream.Write(bytes, 0, bytes.Length)
        res.Close()
    End Sub
End Module
