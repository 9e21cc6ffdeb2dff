' Stand-in for the data portal server that the program subscribes to, which can't be reached
' from here: a console program on HttpListener, started as
'   mono PortalServer.exe PORT DATA USERID PASSWORD
' GET /feed/NAME answers, one a line, the URL of each file in DATA/NAME and DATA/NAME/o, with an
' ETag of that list (304 when If-None-Match matches it, 404 when DATA/NAME doesn't exist).
' GET /NAME/FILE (Basic authentication with USERID and PASSWORD) and /NAME/o/FILE (open to all)
' answer the file's bytes, or 404.
Public Module PortalServer

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Portal server on port " & args(0) & ", data in " & args(1))

        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context, args(1), args(2), args(3))
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext, ByVal strData As String, ByVal strUserID As String, ByVal strPassword As String)
        Dim request As HttpListenerRequest = context.Request
        Dim response As HttpListenerResponse = context.Response
        Dim parts() As String = Uri.UnescapeDataString(request.Url.AbsolutePath).Trim("/"c).Split("/"c)
        Dim strPath As String = Path.Combine(strData, String.Join("/", parts))
        Dim body() As Byte

        response.StatusCode = 404

        If parts.Length = 2 And parts(0) = "feed" Then
            strPath = Path.Combine(strData, parts(1))
            If Not Directory.Exists(strPath) Then Return

            Dim list As New StringBuilder
            For Each strFolder In {strPath, Path.Combine(strPath, "o")}
                If Directory.Exists(strFolder) Then
                    Dim files() As String = Directory.GetFiles(strFolder)
                    Array.Sort(files)
                    For Each strFile In files
                        list.Append("http://" & request.Url.Authority & "/" & parts(1) & If(strFolder = strPath, "", "/o") & "/" & Path.GetFileName(strFile) & vbLf)
                    Next
                End If
            Next

            Dim strETag As String = """" & list.ToString.GetHashCode().ToString("x8") & """"
            response.AddHeader("ETag", strETag)
            If request.Headers("If-None-Match") = strETag Then
                response.StatusCode = 304
                Return
            End If
            body = Encoding.UTF8.GetBytes(list.ToString)

        ElseIf parts.Length = 2 Or (parts.Length = 3 And parts(1) = "o") Then
            Dim strAccount As String = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(strUserID & ":" & strPassword))
            If parts.Length = 2 And request.Headers("Authorization") <> strAccount Then
                response.StatusCode = 401
                response.AddHeader("WWW-Authenticate", "Basic realm=""portal""")
                Return
            End If
            If Not File.Exists(strPath) Then Return
            body = File.ReadAllBytes(strPath)

        Else
            Return
        End If

        response.StatusCode = 200
        response.OutputStream.Write(body, 0, body.Length)
    End Sub

End Module
