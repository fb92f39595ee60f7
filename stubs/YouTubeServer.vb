' Stand-in for the YouTube sign-in (ClientLogin) and upload (GData) service, which cannot be had:
' a small HTTP server on 127.0.0.1 that keeps its accounts, tokens and uploads in one folder.
' Started as "Stubs.exe youtube <port> <folder>".
' <folder>/users.txt holds the accounts, one "name password" a line; each sign-in adds a
' "token name" line to tokens.txt; each upload is kept as <id>.xml (its Atom entry: title,
' description, category, keywords) and <id> with the extension of the file it was sent as.
Imports System.Net
Imports System.Text
Imports System.Xml

Module YouTubeServer
    Private folder As String

    Function Main(ByVal args() As String) As Integer
        folder = Path.GetFullPath(args(1))
        Directory.CreateDirectory(folder)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("YouTube stand-in on http://127.0.0.1:{0}/ keeping {1}", args(0), folder)
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Answer(ctx)
            Catch ex As Exception
                Try
                    Reply(ctx, 400, "Error=" & ex.Message & vbLf)
                Catch
                End Try
            End Try
        Loop
    End Function

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim body As New MemoryStream
        ctx.Request.InputStream.CopyTo(body)
        Dim where As String = ctx.Request.Url.AbsolutePath
        If ctx.Request.HttpMethod <> "POST" Then
            Reply(ctx, 405, "")
        ElseIf where.EndsWith("/ClientLogin") Then
            SignIn(ctx, Encoding.UTF8.GetString(body.ToArray()))
        ElseIf where.EndsWith("/uploads") Then
            Dim parts() As String = where.Split("/"c)
            Upload(ctx, Uri.UnescapeDataString(parts(parts.Length - 2)), body.ToArray())
        Else
            Reply(ctx, 404, "")
        End If
    End Sub

    ''' <summary>Form fields "Email" and "Passwd" against users.txt; a token on success.</summary>
    Private Sub SignIn(ByVal ctx As HttpListenerContext, ByVal form As String)
        Dim fields As New Dictionary(Of String, String)
        For Each pair As String In form.Split("&"c)
            Dim kv() As String = pair.Split(New Char() {"="c}, 2)
            If kv.Length = 2 Then fields(kv(0)) = Uri.UnescapeDataString(kv(1).Replace("+", " "))
        Next
        Dim accounts As String = Path.Combine(folder, "users.txt")
        Dim known As Boolean = File.Exists(accounts) AndAlso fields.ContainsKey("Email") AndAlso fields.ContainsKey("Passwd") AndAlso
            File.ReadAllLines(accounts).Contains(fields("Email") & " " & fields("Passwd"))
        If Not known Then
            Reply(ctx, 403, "Error=BadAuthentication" & vbLf)
            Return
        End If
        Dim token As String = Guid.NewGuid().ToString("N")
        File.AppendAllText(Path.Combine(folder, "tokens.txt"), token & " " & fields("Email") & vbLf)
        ' ClientLogin answers with SID, LSID and Auth lines. This stub leaves out LSID and sends
        ' only SID and Auth.
        Reply(ctx, 200, "SID=" & Guid.NewGuid().ToString("N") & vbLf & "Auth=" & token & vbLf)
    End Sub

    ''' <summary>A multipart/related body: the Atom entry, then the video.</summary>
    Private Sub Upload(ByVal ctx As HttpListenerContext, ByVal user As String, ByVal body() As Byte)
        Dim tokens As String = Path.Combine(folder, "tokens.txt")
        Dim auth As String = If(ctx.Request.Headers("Authorization"), "")
        If Not auth.StartsWith("GoogleLogin auth=") OrElse Not File.Exists(tokens) OrElse
           Not File.ReadAllLines(tokens).Contains(auth.Substring(17) & " " & user) Then
            Reply(ctx, 401, "Error=TokenInvalid" & vbLf)
            Return
        End If
        Dim boundary As String = ctx.Request.ContentType.Split(New String() {"boundary="}, StringSplitOptions.None)(1).TrimEnd(";"c).Trim(""""c)
        Dim latin1 As Encoding = Encoding.GetEncoding(28591)
        Dim entry As String = Nothing
        Dim video() As Byte = Nothing
        For Each part As String In (vbCrLf & latin1.GetString(body)).Split(New String() {vbCrLf & "--" & boundary}, StringSplitOptions.None)
            Dim split As Integer = part.IndexOf(vbCrLf & vbCrLf)
            If split < 0 Then Continue For
            Dim content As String = part.Substring(split + 4)
            If part.Substring(0, split).Contains("application/atom+xml") Then
                entry = Encoding.UTF8.GetString(latin1.GetBytes(content))
            Else
                video = latin1.GetBytes(content)
            End If
        Next
        Dim doc As New XmlDocument
        doc.LoadXml(entry)
        If video Is Nothing OrElse doc.GetElementsByTagName("media:title").Count = 0 Then Throw New InvalidDataException("InvalidRequestBody")
        Dim id As String = Guid.NewGuid().ToString("N").Substring(0, 11)
        File.WriteAllText(Path.Combine(folder, id & ".xml"), entry)
        File.WriteAllBytes(Path.Combine(folder, id & Path.GetExtension(ctx.Request.Headers("Slug"))), video)
        Console.WriteLine("{0} uploaded {1} as {2}", user, ctx.Request.Headers("Slug"), id)
        ' A successful GData upload returns the new video's full Atom entry. This stub returns an
        ' entry that holds only the id element.
        Reply(ctx, 201, "<?xml version='1.0' encoding='UTF-8'?>" & vbLf & "<entry xmlns='http://www.w3.org/2005/Atom'>" & vbLf &
              "<id>http://gdata.youtube.com/feeds/api/videos/" & id & "</id>" & vbLf & "</entry>" & vbLf)
    End Sub

    Private Sub Reply(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal text As String)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(text)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "text/plain"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub
End Module
