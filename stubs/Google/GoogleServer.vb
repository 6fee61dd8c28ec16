' Stand-in for Google's servers: OAuth 2.0 (token refresh, revoke), the userinfo profile, Gmail drafts and
' sending, Tasks, Calendar and Drive v3 with resumable uploads, served at the port it is given under three names of
' this machine, as Google has three servers: the APIs at 127.0.0.1, the accounts server (revoke) at localhost and
' the profile pictures at 127.0.0.2.
' It keeps everything in memory and writes what it receives into the folder it is given: each draft or sent
' mail as its .eml, each task and event as .json, Drive's files as drive.json and the uploaded bytes.
' Google's consent page is not rebuilt: a token it issued stands in the add-in's token folder, as the
' browser's consent would have left it, whenever none is there.
Imports System.Text
Imports System.Text.RegularExpressions

Public Module GoogleServer

    Private Const BrochureFolder As String = "1qmUNPv3ai-7ZXHJ2mkifTdTcP0oqhF-U"
    Public Const SharedFolder As String = "0A2PrintSharedFolder"
    Private Const Scope As String = "https://www.googleapis.com/auth/gmail.compose https://www.googleapis.com/auth/gmail.send https://www.googleapis.com/auth/tasks https://www.googleapis.com/auth/drive https://www.googleapis.com/auth/calendar https://www.googleapis.com/auth/userinfo.email https://www.googleapis.com/auth/userinfo.profile"

    Private Const ApiHost As String = "127.0.0.1"
    Private Const AccountsHost As String = "localhost"
    Private Const PictureHost As String = "127.0.0.2"

    Private port, address, folder, clientId, clientSecret As String
    Private ReadOnly accessTokens As New HashSet(Of String)
    Private ReadOnly refreshTokens As New HashSet(Of String)
    Private ReadOnly drafts As New Dictionary(Of String, JObject)
    Private ReadOnly files As New Dictionary(Of String, JObject)
    Private ReadOnly uploads As New Dictionary(Of String, JObject)
    Private ReadOnly gate As New Object
    Private counter As Integer

    Public Sub Main(args As String())
        If args.Length < 2 OrElse args.Length > 3 Then
            Console.Error.WriteLine("usage: mono Google.exe <port> <folder> [<id of the process whose end ends this one>]")
            Environment.Exit(2)
        End If
        Dim owner As Diagnostics.Process = If(args.Length = 3, Diagnostics.Process.GetProcessById(CInt(args(2))), Nothing)
        port = args(0)
        address = "http://" & ApiHost & ":" & port
        folder = args(1)
        Directory.CreateDirectory(folder)
        Dim secret = JObject.Parse(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "client_secret.json")))("installed")
        clientId = CStr(secret("client_id"))
        clientSecret = CStr(secret("client_secret"))
        AddFile("Prospekte", "application/vnd.google-apps.folder", "", BrochureFolder)
        AddFile("2Print Angebote", "application/vnd.google-apps.folder", "", SharedFolder)
        For Each brochure In {"VET_Innentuer.pdf", "BET_Innentuer.pdf", "MET_Innentuer.pdf", "Nevos_Haustuer.pdf", "Vitas_Haustuer.pdf", "Opal.pdf", "Opal_Alu.pdf", "Topas_Serie.pdf", "Safir_Serie.pdf", "SafirBlue.pdf", "Diamant_Titan.pdf", "Platin_Serie.pdf", "PlatinBlue.pdf", "Rubin.pdf", "one.pdf"}
            AddFile(brochure, "application/pdf", BrochureFolder)
        Next
        Dim listener As New HttpListener()
        For Each host As String In {ApiHost, AccountsHost, PictureHost}
            listener.Prefixes.Add("http://" & host & ":" & port & "/")
        Next
        listener.Start()
        Dim consent As New Threading.Timer(Sub()
                                               If owner IsNot Nothing AndAlso owner.HasExited Then Environment.Exit(0)
                                               GrantConsent()
                                           End Sub, Nothing, 0, 300)
        Console.WriteLine("Google stand-in: APIs at " & address & ", accounts at http://" & AccountsHost & ":" & port & ", pictures at http://" & PictureHost & ":" & port)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(context))
        Loop
    End Sub

    Private Function NewId(prefix As String) As String
        Return prefix & Threading.Interlocked.Increment(counter).ToString("D4") & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    ''' <summary>
    ''' Writes a token this server issued where the add-in's sign-in looks for it: at the start, replacing
    ''' one that an earlier run issued, and again whenever sign-out has deleted it.
    ''' </summary>
    Private Sub GrantConsent()
        Dim tokenFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "AppData", "Local", "BribeZa", "2Print", "token", "Google.Apis.Auth.OAuth2.Responses.TokenResponse-user")
        If File.Exists(tokenFile) AndAlso refreshTokens.Count > 0 Then Exit Sub
        Directory.CreateDirectory(Path.GetDirectoryName(tokenFile))
        Dim token As JObject = IssueToken(True)
        token("Issued") = DateTime.Now
        token("IssuedUtc") = DateTime.UtcNow
        File.WriteAllText(tokenFile, token.ToString())
    End Sub

    Private Function IssueToken(withRefreshToken As Boolean) As JObject
        ' Tokens issued here never expire, whatever expires_in says: an access token stays
        ' accepted until it is revoked, whereas Google stops accepting one after about an hour.
        Dim token As New JObject From {{"access_token", NewId("ya29.")}, {"token_type", "Bearer"}, {"expires_in", 3599}, {"scope", Scope}, {"id_token", NewId("eyJ.")}}
        SyncLock gate
            accessTokens.Add(CStr(token("access_token")))
            If withRefreshToken Then
                token("refresh_token") = NewId("1//")
                refreshTokens.Add(CStr(token("refresh_token")))
            End If
        End SyncLock
        Return token
    End Function

    Private Function AddFile(name As String, mimeType As String, parent As String, Optional id As String = Nothing) As JObject
        Dim item As New JObject From {{"kind", "drive#file"}, {"id", If(id, NewId("1F"))}, {"name", name}, {"mimeType", mimeType},
                                      {"parents", New JArray(parent)}, {"permissions", New JArray()}}
        item("webViewLink") = "https://drive.google.com/" & If(mimeType.EndsWith("folder"), "drive/folders/", "file/d/") & CStr(item("id"))
        SyncLock gate
            files(CStr(item("id"))) = item
            File.WriteAllText(Path.Combine(folder, "drive.json"), New JArray(files.Values).ToString())
        End SyncLock
        Return item
    End Function

    Private Sub Serve(context As HttpListenerContext)
        Dim request = context.Request
        Dim received As New MemoryStream()
        request.InputStream.CopyTo(received)
        Dim body As String = Encoding.UTF8.GetString(received.ToArray())
        Dim status As Integer = 200
        Dim answer As Object
        Try
            answer = Route(request, body, received.ToArray(), status, context.Response)
        Catch ex As Exception
            status = 400
            answer = New JObject From {{"error", New JObject From {{"code", 400}, {"message", ex.Message}}}}
        End Try
        Dim bytes As Byte() = If(TypeOf answer Is Byte(), DirectCast(answer, Byte()), Encoding.UTF8.GetBytes(If(answer Is Nothing, "", answer.ToString())))
        context.Response.StatusCode = status
        If Not TypeOf answer Is Byte() Then context.Response.ContentType = "application/json; charset=UTF-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function Fail(ByRef status As Integer, code As Integer, message As String) As JObject
        status = code
        Return New JObject From {{"error", New JObject From {{"code", code}, {"message", message}}}}
    End Function

    Private Function Route(request As HttpListenerRequest, body As String, bytes As Byte(), ByRef status As Integer, response As HttpListenerResponse) As Object
        Dim target As String = request.HttpMethod & " " & Uri.UnescapeDataString(request.Url.AbsolutePath)
        Dim query = request.QueryString
        If request.Url.Host <> If(target = "POST /o/oauth2/revoke", AccountsHost, If(target = "GET /picture.png", PictureHost, ApiHost)) Then Return Fail(status, 404, "Not Found")
        Select Case True
            Case target = "POST /oauth2/v4/token"
                Dim form = Web.HttpUtility.ParseQueryString(body)
                ' Only refresh_token grants are accepted, so an authorization code exchange, which
                ' Google's token endpoint serves, fails here, and the failure comes in the APIs'
                ' error shape rather than OAuth's plain "error" string.
                If form("grant_type") <> "refresh_token" OrElse form("client_id") <> clientId OrElse form("client_secret") <> clientSecret OrElse Not refreshTokens.Contains(form("refresh_token")) Then
                    Return Fail(status, 400, "invalid_grant")
                End If
                Return IssueToken(False)
            Case target = "POST /o/oauth2/revoke"
                SyncLock gate
                    ' Only the token named is removed, whereas Google's revoking of a refresh
                    ' token also ends the access tokens issued from it; the token is read only
                    ' from the query string.
                    If Not accessTokens.Remove(query("token")) AndAlso Not refreshTokens.Remove(query("token")) Then Return Fail(status, 400, "invalid_token")
                End SyncLock
                Return New JObject()
            Case target = "GET /picture.png"
                response.ContentType = "image/png"
                Return Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNk+M9QDwADhgGAWjR9awAAAABJRU5ErkJggg==")
            Case target = "PUT /upload/drive/v3/files" AndAlso uploads.ContainsKey(query("upload_id"))
                ' Resumable upload, at the session address without a token: "bytes */total" asks how far it got, "bytes first-last/total" sends a chunk.
                Dim upload As JObject = uploads(query("upload_id"))
                Dim range = Regex.Match(If(request.Headers("Content-Range"), ""), "bytes (\*|(\d+)-(\d+))/(\d+)")
                If upload("done") IsNot Nothing Then Return Brief(files(CStr(upload("done"))))
                Dim saved As String = Path.Combine(folder, "drive", query("upload_id"))
                Directory.CreateDirectory(Path.GetDirectoryName(saved))
                If range.Groups(2).Success Then
                    Using part As New FileStream(saved, FileMode.Append)
                        part.Write(bytes, 0, bytes.Length)
                    End Using
                End If
                Dim received As Long = If(File.Exists(saved), New FileInfo(saved).Length, 0)
                If received < CLng(range.Groups(4).Value) Then
                    status = 308
                    response.StatusDescription = "Resume Incomplete"
                    If received > 0 Then response.AddHeader("Range", "bytes=0-" & (received - 1))
                    Return Nothing
                End If
                Dim item As JObject = AddFile(CStr(upload("name")), If(CStr(upload("mimeType")), "application/octet-stream"), CStr(upload("parents")(0)))
                upload("done") = item("id")
                File.Move(saved, Path.Combine(folder, "drive", CStr(item("id")) & "-" & Path.GetFileName(CStr(item("name")).Replace("\"c, "/"c))))
                Return Brief(item)
        End Select
        Dim bearer As String = Mid(request.Headers("Authorization"), 8)
        SyncLock gate
            If Not CStr(request.Headers("Authorization")).StartsWith("Bearer ") OrElse Not accessTokens.Contains(bearer) Then Return Fail(status, 401, "Invalid Credentials")
        End SyncLock
        Dim parts As String() = target.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
        Select Case True
            Case target = "GET /oauth2/v3/userinfo"
                ' Every valid token gets this same fixed profile, unlike Google, which answers
                ' with the account the token belongs to.
                Return New JObject From {{"sub", "104711"}, {"name", "Anna Berger"}, {"given_name", "Anna"}, {"family_name", "Berger"},
                                         {"profile", "https://plus.google.com/104711"}, {"picture", "http://" & PictureHost & ":" & port & "/picture.png"}, {"email", "anna.berger@dalvavan.example"}}
            Case Regex.IsMatch(target, "^POST /upload/gmail/v1/users/[^/]+/(drafts|messages/send)$")
                Dim sent As Boolean = target.EndsWith("/send")
                Dim message As New JObject From {{"id", NewId("m")}, {"threadId", NewId("t")}, {"labelIds", New JArray(If(sent, "SENT", "DRAFT"))}}
                ' The whole body is stored as the MIME message whatever uploadType says, so a
                ' multipart upload, which Gmail unwraps, is kept here with its wrapper.
                Return StoreMessage(If(sent, message("id").ToString(), NewId("r")), message, body, sent)
            Case Regex.IsMatch(target, "^GET /gmail/v1/users/[^/]+/drafts$")
                SyncLock gate
                    Return New JObject From {{"drafts", New JArray(drafts.Values.Select(Function(d) New JObject From {{"id", d("id")}, {"message", New JObject From {{"id", d("message")("id")}, {"threadId", d("message")("threadId")}}}}))}}
                End SyncLock
            Case Regex.IsMatch(target, "^(GET|PUT) /gmail/v1/users/[^/]+/drafts/[^/]+$")
                Dim draft As JObject = Nothing
                If Not drafts.TryGetValue(parts(6), draft) Then Return Fail(status, 404, "Requested entity was not found.")
                If request.HttpMethod = "GET" Then Return draft
                Dim update = JObject.Parse(body)
                Dim raw As String = CStr(update("message")("raw"))
                Dim mime As String = Encoding.UTF8.GetString(Convert.FromBase64String(raw.Replace("-"c, "+"c).Replace("_"c, "/"c).PadRight(((raw.Length + 3) \ 4) * 4, "="c)))
                Return StoreMessage(parts(6), DirectCast(draft("message").DeepClone(), JObject), mime, False)
            Case target = "POST /tasks/v1/lists/@default/tasks"
                Dim task = JObject.Parse(body)
                Dim id As String = NewId("T")
                task("kind") = "tasks#task"
                task("id") = id
                task("etag") = """" & id & """"
                task("selfLink") = address & "/tasks/v1/lists/@default/tasks/" & id
                File.WriteAllText(Path.Combine(folder, "task-" & id & ".json"), task.ToString())
                Return task
            Case target = "POST /calendar/v3/calendars/primary/events"
                Dim calendarEvent = JObject.Parse(body)
                Dim id As String = NewId("e")
                calendarEvent("kind") = "calendar#event"
                calendarEvent("id") = id
                calendarEvent("etag") = """" & id & """"
                calendarEvent("status") = "confirmed"
                calendarEvent("htmlLink") = "https://www.google.com/calendar/event?eid=" & id
                File.WriteAllText(Path.Combine(folder, "event-" & id & ".json"), calendarEvent.ToString())
                Return calendarEvent
            Case target = "POST /drive/v3/files"
                Dim metadata = JObject.Parse(body)
                ' A create without parents fails here, whereas Drive puts such a file in the root
                ' of My Drive.
                If Not files.ContainsKey(CStr(metadata("parents")(0))) Then Return Fail(status, 404, "File not found: " & CStr(metadata("parents")(0)) & ".")
                Return Brief(AddFile(CStr(metadata("name")), CStr(metadata("mimeType")), CStr(metadata("parents")(0))))
            Case target = "GET /drive/v3/files"
                Dim q As String = query("q")
                ' Only the parent, name and mimeType clauses of q are read, and others such as
                ' trashed=false are ignored; all matches come in one response, without Drive's
                ' paging.
                Dim parent As String = Regex.Match(q, "'([^']*)' in parents").Groups(1).Value
                Dim name As String = Regex.Match(q, "name='([^']*)'").Groups(1).Value
                Dim mimeType As String = Regex.Match(q, "mimeType='([^']*)'").Groups(1).Value
                SyncLock gate
                    Return New JObject From {{"kind", "drive#fileList"}, {"files", New JArray(files.Values.Where(Function(f) f("parents").Values(Of String).Contains(parent) AndAlso (name = "" OrElse CStr(f("name")) = name) AndAlso (mimeType = "" OrElse CStr(f("mimeType")) = mimeType)).Select(Function(f) Brief(f)))}}
                End SyncLock
            Case Regex.IsMatch(target, "^(GET|PATCH) /drive/v3/files/[^/]+$"), Regex.IsMatch(target, "^POST /drive/v3/files/[^/]+/permissions$")
                Dim item As JObject = Nothing
                If Not files.TryGetValue(parts(4), item) Then Return Fail(status, 404, "File not found: " & parts(4) & ".")
                ' Only a fields value of exactly "webViewLink" is honored; any other request gets
                ' the four default fields, unlike Drive, which returns the fields asked for.
                If request.HttpMethod = "GET" Then Return If(query("fields") = "webViewLink", New JObject From {{"webViewLink", item("webViewLink")}}, Brief(item))
                SyncLock gate
                    If request.HttpMethod = "PATCH" Then
                        ' The PATCH body and removeParents are ignored and only addParents is
                        ' applied, whereas Drive also updates the metadata sent in the body.
                        DirectCast(item("parents"), JArray).Add(query("addParents"))
                    Else
                        Dim permission = JObject.Parse(body)
                        permission("kind") = "drive#permission"
                        permission("id") = "anyoneWithLink"
                        DirectCast(item("permissions"), JArray).Add(permission)
                    End If
                    File.WriteAllText(Path.Combine(folder, "drive.json"), New JArray(files.Values).ToString())
                End SyncLock
                Return If(request.HttpMethod = "PATCH", Brief(item), item("permissions").Last)
            Case target = "POST /upload/drive/v3/files" AndAlso query("uploadType") = "resumable"
                Dim id As String = NewId("u")
                uploads(id) = JObject.Parse(body)
                response.AddHeader("Location", address & "/upload/drive/v3/files?uploadType=resumable&upload_id=" & id)
                Return Nothing
        End Select
        Return Fail(status, 404, "Not Found")
    End Function

    Private Function Brief(item As JObject) As JObject
        Return New JObject From {{"kind", item("kind")}, {"id", item("id")}, {"name", item("name")}, {"mimeType", item("mimeType")}}
    End Function

    Private Function StoreMessage(draftId As String, message As JObject, mime As String, sent As Boolean) As JObject
        message("raw") = Convert.ToBase64String(Encoding.UTF8.GetBytes(mime)).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
        File.WriteAllText(Path.Combine(folder, If(sent, "sent-", "draft-") & draftId & ".eml"), mime)
        If sent Then Return message
        Dim draft As New JObject From {{"id", draftId}, {"message", message}}
        SyncLock gate
            drafts(draftId) = draft
        End SyncLock
        Return New JObject From {{"id", draftId}, {"message", New JObject From {{"id", message("id")}, {"threadId", message("threadId")}, {"labelIds", message("labelIds")}}}}
    End Function

End Module
