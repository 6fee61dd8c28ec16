' Keeps a Google OAuth access token current and uses it for three Google calls: adding a task,
' adding a calendar event and uploading a file to Drive. It also pulls a name and a mobile number
' out of selected offer text. Token state lives in the settings section GoogleAuth. A refresh
' reads the stored refresh token and the client secret file, then writes back the access token,
' its type and its expiry. Each Google call gets its Authorization header from
' GetAuth_DoGoogleAuthorization just before sending, so a token that is about to expire is
' refreshed first. The synchronous calls report failure through their returned string or
' dictionary, while the upload lets exceptions reach its caller.
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json
Imports Google.Apis.Upload

''' <summary>
''' Procedures that the ribbon and the Test form share: the 2Print web page, the Google authorization
''' and the Google calls made for both.
''' </summary>
Public Module Funktionen

    ''' <summary>
    ''' Process.Start with a URL goes through shell execution, so the page opens in the default
    ''' browser.
    ''' </summary>
    Public Sub Info()
        Process.Start("http://www.calnemex.example/php/2print.php")
    End Sub

    ''' <summary>
    ''' Adds n seconds to d with DateAdd; a negative n moves the date back.
    ''' </summary>
    Public Function AddSeconds(ByVal d As Date, ByVal n As Long) As Date
        AddSeconds = DateAdd("s", n, d)
    End Function
    Public Function IsExpired() As Boolean
        On Error GoTo Err1

        ' True from 60 seconds before the stored expiry on, so the token is refreshed before it runs
        ' out during a request. If the setting is missing or not a date, CDate raises and the
        ' handler returns False, so no refresh is attempted.
        Return AddSeconds(Now, 60) > CDate(GetSetting("2Print", "GoogleAuth", "expires_in_datetime", ""))

Exit1:
        Exit Function
Err1:
        IsExpired = False
        Resume Exit1
    End Function
    ''' <summary>
    ''' Returns the value for an HTTP Authorization header: the token type, a space and the access
    ''' token. It refreshes the token only when IsExpired says so and otherwise returns the stored
    ''' pair. With nothing stored, that is a single space. Any failure along the way returns the
    ''' word "error".
    ''' </summary>
    Public Function GetAuth_DoGoogleAuthorization() As String

        On Error GoTo Err1
        If IsExpired() Then

            '-------Get Client Secrets-------
            Dim ClientSecret64 As String
            Dim ClientSecretJSONfile As String
            ' The client secret JSON is read from the user's AppData\Local folder; a missing file
            ' raises and ends in the "error" result.
            ClientSecretJSONfile = Environment.GetFolderPath(System.Environment.SpecialFolder.UserProfile) + "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"
            ClientSecret64 = My.Computer.FileSystem.ReadAllText(ClientSecretJSONfile)

            'Setting Variables...

            Dim JObject1 As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(ClientSecret64)

            ' Client id and secret come from the "installed" object of the secret file.
            Dim ClientID As String = CStr(JObject1.Item("installed").Item("client_id"))

            Dim ClientSecret As String = CStr(JObject1.Item("installed").Item("client_secret"))

            'GetAuth

            Dim GetAuth_refresh_token As String
            ' The refresh token is only read here and is never rewritten, so later refreshes reuse
            ' the same stored token.
            GetAuth_refresh_token = GetSetting("2Print", "GoogleAuth", "refresh_token", "")

            Dim Request As System.Net.WebRequest
            Dim Response As System.Net.WebResponse
            Dim DataStream As System.IO.Stream
            Dim Dataindex As Byte()
            Dim StreamReader As System.IO.StreamReader
            Dim GetAuth_json As String
            Dim GetAuth_access_token As String
            Dim GetAuth_expires_in As String
            Dim GetAuth_scope As String
            Dim GetAuth_token_type As String
            Dim GetAuth_id_token As String

            'Create new Request
            Request = System.Net.WebRequest.Create(GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/oauth2/v4/token")
            Dim PostStr As String = "client_id=" + ClientID + "&client_secret=" + ClientSecret + "&refresh_token=" + GetAuth_refresh_token + "&grant_type=refresh_token"
            Dataindex = System.Text.Encoding.UTF8.GetBytes(PostStr)

            'Set Request properties
            Request.Method = "POST"
            Request.ContentType = "application/x-www-form-urlencoded"
            ' ContentLength must equal the byte count written below, and it must be set before
            ' GetRequestStream is called.
            Request.ContentLength = Dataindex.Length

            DataStream = Request.GetRequestStream()
            DataStream.Write(Dataindex, 0, Dataindex.Length)
            DataStream.Close()

            ' GetResponse raises for an HTTP error status such as a rejected refresh token, which
            ' sends control to Err1.
            Response = Request.GetResponse()
            DataStream = Response.GetResponseStream()

            StreamReader = New System.IO.StreamReader(DataStream)
            Dim responseFromServer As String = StreamReader.ReadToEnd()

            Dim JObject2 As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(responseFromServer)
            'Get Auth
            GetAuth_access_token = JObject2.Item("access_token")
            GetAuth_expires_in = JObject2.Item("expires_in")
            GetAuth_scope = JObject2.Item("scope")
            GetAuth_token_type = JObject2.Item("token_type")
            GetAuth_id_token = JObject2.Item("id_token")


            'Save to Registry
            SaveSetting("2Print", "GoogleAuth", "access_token", GetAuth_access_token)
            SaveSetting("2Print", "GoogleAuth", "token_type", GetAuth_token_type)
            SaveSetting("2Print", "GoogleAuth", "expires_in", GetAuth_expires_in)
            ' expires_in is in seconds: 3600 stores a time one hour from now, so IsExpired turns
            ' True after 59 minutes. CStr and CDate both use the current culture, so the stored
            ' text parses back on the same machine.
            SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", CStr(AddSeconds(Now, GetAuth_expires_in)))
            SaveSetting("2Print", "GoogleAuth", "scope", GetAuth_scope)
            SaveSetting("2Print", "GoogleAuth", "id_token", GetAuth_id_token)
            StreamReader.Close()
            DataStream.Close()
            Response.Close()
            GetAuth_DoGoogleAuthorization = GetAuth_token_type & " " & GetAuth_access_token
            Exit Function
        End If
        ' Reached when no refresh is due: the header is rebuilt from the settings of the last
        ' refresh.
        GetAuth_DoGoogleAuthorization = GetSetting("2Print", "GoogleAuth", "token_type", "") & " " & GetSetting("2Print", "GoogleAuth", "access_token", "")

Exit1:
        Exit Function
Err1:
        GetAuth_DoGoogleAuthorization = "error"
        Resume Exit1
    End Function

    ''' <summary>
    ''' The contact block is taken up to the first "Mobil". Salutation words are then removed and
    ''' line breaks turned into commas, and the text before the first comma becomes the name. If
    ''' "Mobil" is absent, the block is empty, the final InStr gives 0, and Mid receives length -1.
    ''' That raises, so the result is "".
    ''' </summary>
    Public Function GetContactDataName(SelText) As String

        On Error GoTo Err_

        Dim ContactData As String = Mid(SelText, 1, InStr(SelText, "Mobil", CompareMethod.Text))
        Dim Namestr As String = ""
        Namestr = Replace(Replace(Replace(Replace(Replace(ContactData, "Herr", "", , , CompareMethod.Text), "Frau", "", , , CompareMethod.Text), "Fam.", "", , 1, CompareMethod.Binary), "Herr/Frau", "", , 1, CompareMethod.Binary), "Firma", "", , , CompareMethod.Binary)
        Namestr = Replace(Replace(Replace(Namestr, vbCr, ",", , , CompareMethod.Text), vbLf, ",", , , CompareMethod.Text), vbCrLf, ",", , , CompareMethod.Text)

        Dim i1 As Long
        For i1 = 1 To 10
            If Namestr.StartsWith(",") Then Namestr = Mid(Namestr, i1 + 1, 200)
        Next i1

        GetContactDataName = Replace((Mid(Namestr, 1, InStr(Namestr, ",", CompareMethod.Text) - 1)), ",", " ")

        Exit Function
Err_:
        GetContactDataName = ""
    End Function


    ''' <summary>
    ''' The number is the text between "Mobil:" and "EMail:", searched only in the part before
    ''' "Angebot-Nr.:". If "Angebot-Nr.:" is missing, Mid gets length -1 and the error path returns
    ''' "".
    ''' </summary>
    Public Function GetContactDataPhoneMobile(SelText) As String
        On Error GoTo Err_
        Dim angobstartinstr As Long = InStr(SelText, "Angebot-Nr.:", CompareMethod.Text)
        Dim contarctdatastart As Long = angobstartinstr - 1
        Dim ContactData As String = Trim(Mid(CStr(SelText), 1, contarctdatastart))

        ' The offset +7 skips the six characters of "Mobil:" and one separator after it. For
        ' example, with "Mobil:" at 10 and "EMail:" at 30, the slice starts at 17 and is 13
        ' characters long. Tabs become commas and line breaks are dropped.
        Dim PhoneMobile As String = Replace(Replace(Replace(Trim(Mid(ContactData, InStr(ContactData, "Mobil:", CompareMethod.Text) + 7, InStr(ContactData, "EMail:", CompareMethod.Text) - InStr(ContactData, "Mobil:", CompareMethod.Text) - 7)), vbTab, ",", , , CompareMethod.Text), vbCr, "", , , CompareMethod.Text), vbLf, "", , , CompareMethod.Text)
        ' A tab just before "EMail:" would leave a trailing comma, so it is cut off.
        If PhoneMobile.EndsWith(",") Then PhoneMobile = Mid(PhoneMobile, 1, Len(PhoneMobile) - 1)

        Return PhoneMobile

        Exit Function
Err_:
        GetContactDataPhoneMobile = ""

        Exit Function

    End Function


    ''' <summary>
    ''' Adds a task to the default task list. The due argument is a date only; the fixed time
    ''' T10:00:00.000Z is appended to it. The returned dictionary always has the same seven keys,
    ''' with FNStatus set to OK or Error.
    ''' </summary>
    Public Function GoogleAddTask(Title As String, notes As String, due As String) As Dictionary(Of String, String)

        On Error GoTo Err_

        Dim GoogleAddTaskDict As New Dictionary(Of String, String)

        Dim request As WebRequest = WebRequest.Create(GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/tasks/v1/lists/%40default/tasks")
        Dim postdata As String = "{""title"":'" & Title & "',""notes"":'" & notes & "',""position"":'00000000000000000000X',""status"":'needsAction',""due"":'" & due & "T10:00:00.000Z'}"
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postdata)
        request.Method = "POST"
        request.ContentType = "application/json"
        ' Asking for the header here can trigger a token refresh before this request is sent.
        request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        request.ContentLength = byteArray.Length
        Dim dataStream As Stream = request.GetRequestStream
        dataStream.Write(byteArray, 0, byteArray.Length)
        dataStream.Close()
        Dim response As WebResponse = request.GetResponse
        dataStream = response.GetResponseStream
        Dim reader As New StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd


        Dim jst As Linq.JObject = Linq.JObject.Parse(responseFromServer)
        Dim respkind As String = jst("kind")
        Dim respid As String = jst("id")
        Dim respetag As String = jst("etag")
        Dim resplink As String = jst("selfLink")
        Dim respstatus As String = jst("status")
        Dim respdue As String = jst("due")

        reader.Close()
        dataStream.Close()
        response.Close()

        ' All Adds come after the last call that can fail, so the error path below always starts
        ' from an empty dictionary and no key is added twice.
        GoogleAddTaskDict.Add("FNStatus", "OK")
        GoogleAddTaskDict.Add("kind", respkind)
        GoogleAddTaskDict.Add("id", respid)
        GoogleAddTaskDict.Add("etag", respetag)
        GoogleAddTaskDict.Add("selfLink", resplink)
        GoogleAddTaskDict.Add("status", respstatus)
        GoogleAddTaskDict.Add("due", respdue)
        Return GoogleAddTaskDict

        Exit Function
Err_:
        GoogleAddTaskDict.Add("FNStatus", "Error")
        GoogleAddTaskDict.Add("kind", "")
        GoogleAddTaskDict.Add("id", "")
        GoogleAddTaskDict.Add("etag", "")
        GoogleAddTaskDict.Add("selfLink", "")
        GoogleAddTaskDict.Add("status", "")
        GoogleAddTaskDict.Add("due", "")
        Return GoogleAddTaskDict

    End Function

    ''' <summary>
    ''' Creates an event in the primary calendar, with start and end interpreted in the
    ''' Europe/Vienna time zone and the calendar's default reminders. Unlike the task call, the
    ''' status key here is RespStatus, so callers must look up that name.
    ''' </summary>
    Public Function GoogleAddCalendarEvent(Title As String, start_datetime As String, end_datetime As String, description As String, Optional CalLocation As String = "") As Dictionary(Of String, String)
        On Error GoTo Err_

        Dim GoogleCalendarDict As New Dictionary(Of String, String)

        Dim request As WebRequest = WebRequest.Create(GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/calendar/v3/calendars/primary/events")

        description = Replace(Replace(Replace(Replace(description, vbCr, "\n", , , CompareMethod.Text), vbLf, "\n", , 1, CompareMethod.Binary), vbCrLf, "\n", , , CompareMethod.Text), "< br/>", "\n", , , CompareMethod.Text)
        Dim postdata As String = "{""end"": { ""dateTime"": """ & end_datetime & """, ""timeZone"": ""Europe/Vienna"" }, ""start"": { ""dateTime"": """ & start_datetime & """, ""timeZone"": ""Europe/Vienna"" },""summary"": """ & Title & """,""reminders"": { ""useDefault"": true }, ""description"": """ & description & """, ""location"": """ & CalLocation & """}"
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postdata)
        request.Method = "POST"
        request.ContentType = "application/json"
        request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        request.ContentLength = byteArray.Length
        Dim dataStream As Stream = request.GetRequestStream
        dataStream.Write(byteArray, 0, byteArray.Length)
        dataStream.Close()
        Dim response As WebResponse = request.GetResponse
        dataStream = response.GetResponseStream
        Dim reader As New StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd
        Dim jst As Linq.JObject = Linq.JObject.Parse(responseFromServer)
        Dim respkind As String = jst("kind")
        Dim respid As String = jst("id")
        Dim respetag As String = jst("etag")
        ' For events the link key is htmlLink, not selfLink as for tasks.
        Dim reslink As String = jst("htmlLink")
        Dim respstatus As String = jst("status")
        Dim respsummary As String = jst("summary")
        reader.Close()
        dataStream.Close()
        response.Close()

        GoogleCalendarDict.Add("RespStatus", "OK")
        GoogleCalendarDict.Add("kind", respkind)
        GoogleCalendarDict.Add("id", respid)
        GoogleCalendarDict.Add("etag", respetag)
        GoogleCalendarDict.Add("htmlLink", reslink)
        GoogleCalendarDict.Add("status", respstatus)
        GoogleCalendarDict.Add("summary", respsummary)

        Return GoogleCalendarDict

        Exit Function
Err_:
        GoogleCalendarDict.Add("RespStatus", "Error")
        GoogleCalendarDict.Add("kind", "")
        GoogleCalendarDict.Add("id", "")
        GoogleCalendarDict.Add("etag", "")
        GoogleCalendarDict.Add("htmlLink", "")
        GoogleCalendarDict.Add("status", "")
        GoogleCalendarDict.Add("summary", "")

        Return GoogleCalendarDict

        Exit Function

    End Function

    ''' <summary>
    ''' Drive's resumable upload runs in two steps. The first POST sends only the metadata JSON,
    ''' with one parent folder id, and Drive answers with a session URI in the Location header.
    ''' ResumableUpload then sends the file bytes to that URI. The result is True once the upload
    ''' completes; errors are raised to the caller.
    ''' </summary>
    Public Async Function UploadFileAsync(filePath As String, newFileName As String, Parents As String, Optional FileDescription As String = "") As Task(Of Boolean)
        Dim fileMime As String = System.Web.MimeMapping.GetMimeMapping(filePath)
        Dim fileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
        Dim uploadUri As Uri
        Using client = New HttpClient
            client.DefaultRequestHeaders.Add("Authorization", GetAuth_DoGoogleAuthorization())
            client.DefaultRequestHeaders.Add("X-Upload-Content-Type", fileMime)
            ' Drive uses these two headers to learn the type and size of the bytes that will
            ' follow in the session.
            client.DefaultRequestHeaders.Add("X-Upload-Content-Length", fileStream.Length.ToString())
            Dim requestMessage As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/upload/drive/v3/files?uploadType=resumable")
            requestMessage.Content = New StringContent("{""name"": """ & newFileName & """, ""description"": """ & FileDescription & """, ""parents"": [""" & Parents & """],  ""copyRequiresWriterPermission"": false,  ""writersCanShare"": true}")
            'brauchts nicht unbedingt: ""shared"": true,
            requestMessage.Content.Headers.ContentType = New System.Net.Http.Headers.MediaTypeHeaderValue("application/json")
            Dim responseUri As HttpResponseMessage = Await client.SendAsync(requestMessage)
            ' This Location is the upload session URI. Without it, CreateFromUploadUri below has
            ' nothing to send to.
            uploadUri = responseUri.Headers.Location
        End Using
        Dim uploader = ResumableUpload.CreateFromUploadUri(uploadUri, fileStream, New ResumableUploadOptions)
        Dim FirstResumableUploadAsync = Await uploader.UploadAsync()
        If FirstResumableUploadAsync.Status <> UploadStatus.Completed Then
            ' After an incomplete first attempt, ResumeAsync is retried with a one-second pause
            ' between tries. The loop ends only when a try reports Completed.
            While (Await uploader.ResumeAsync()).Status <> UploadStatus.Completed
                Await System.Threading.Tasks.Task.Delay(1000)
            End While
        End If

        fileStream.Dispose()
        Return True
    End Function

End Module
