' Stand-in for the game's patch server and its download mirror, which can't be had here: a plain
' HTTP server on 127.0.0.1 that answers every request from the files of a data folder, with no
' logic of the game's. Start: PatchServer.exe <port> [data folder, default: data beside the exe].
'   GET  <path>                          -> the file <data>/<path>
'   GET  <name>.php?TYPE=t[&ENABLE=e]    -> the file <data>/<name>.t[.e]
'   POST / with type=t                   -> the file <data>/index.t
'   POST .../report.php                  -> the request, its form text decoded, is appended to <data>/report.log
' Doubled slashes and backslashes in a path are folded; a missing file answers 404.
Public Module Program

    Sub Main(ByVal args As String())
        Dim port As Integer = Integer.Parse(args(0))
        Dim data As String = If(args.Length > 1, args(1), System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Serve(port, System.IO.Path.GetFullPath(data))
    End Sub

    Public Sub Serve(ByVal port As Integer, ByVal data As String)
        Dim listener As New System.Net.HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("PatchServer on http://127.0.0.1:" & port & "/ serving " & data)
        Do
            Dim context As System.Net.HttpListenerContext = listener.GetContext()
            Try
                Answer(context, data)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As System.Net.HttpListenerContext, ByVal data As String)
        Dim request As System.Net.HttpListenerRequest = context.Request
        Dim parts As String() = request.RawUrl.Split("?"c)
        Dim path As String = System.Text.RegularExpressions.Regex.Replace(Uri.UnescapeDataString(parts(0)).Replace("\", "/"), "/{2,}", "/").Trim("/"c)
        Dim query As String = If(parts.Length > 1, parts(1), "")
        Dim body As String = New System.IO.StreamReader(request.InputStream, System.Text.Encoding.UTF8).ReadToEnd()
        Console.WriteLine(request.HttpMethod & " /" & path & " " & query)

        If path.EndsWith("report.php") Then
            System.IO.File.AppendAllText(System.IO.Path.Combine(data, "report.log"), Now() & " " & path & "?" & query & vbNewLine & System.Net.WebUtility.UrlDecode(body) & vbNewLine)
            Send(context, 200, System.Text.Encoding.UTF8.GetBytes("OK"))
            Return
        End If

        Dim name As String = path
        If path = "" OrElse path.EndsWith(".php") Then
            Dim type As String = If(Field(query, "TYPE"), Field(body, "type"))
            Dim enable As String = Field(query, "ENABLE")
            name = If(path = "", "index", path.Substring(0, path.Length - 4)) & "." & type & If(enable Is Nothing, "", "." & enable)
        End If
        Dim file As String = System.IO.Path.Combine(data, name.Replace("/"c, System.IO.Path.DirectorySeparatorChar))
        If System.IO.File.Exists(file) Then
            Send(context, 200, System.IO.File.ReadAllBytes(file))
        Else
            Send(context, 404, System.Text.Encoding.UTF8.GetBytes("Not Found"))
        End If
    End Sub

    ' The value of a field in a query or form text ("a=1&b=2"), or Nothing.
    Private Function Field(ByVal text As String, ByVal name As String) As String
        For Each pair As String In text.Split("&"c)
            Dim equals As Integer = pair.IndexOf("="c)
            If equals > 0 AndAlso pair.Substring(0, equals) = name Then Return Uri.UnescapeDataString(pair.Substring(equals + 1))
        Next
        Return Nothing
    End Function

    Private Sub Send(ByVal context As System.Net.HttpListenerContext, ByVal status As Integer, ByVal content As Byte())
        context.Response.StatusCode = status
        context.Response.ContentLength64 = content.Length
        context.Response.OutputStream.Write(content, 0, content.Length)
    End Sub

End Module
