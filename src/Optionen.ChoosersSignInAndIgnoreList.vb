' Handles the option form's sign-in and ignore-list controls: file and folder pickers fill path
' text boxes, a group of Google OAuth methods obtain, refresh, use and revoke tokens, and a list
' box holds e-mail addresses. The OAuth methods share their state through the GoogleAuth settings
' section. GetAuth_DoFirstGoogleAuthorization runs the browser consent once and stores the access
' token, refresh token and expiry. GetAuth_DoGoogleAuthorization later returns a ready
' Authorization header value, refreshing it when IsExpired says so, and FnUserinfoCall and
' GoogleDrive_GETFileFileExists call it before each request. LogoffFromGoogle revokes the token
' and blanks the same keys, and most routines trap errors with On Error and report them by message
' box or a sentinel return.
Imports System.IO
Imports System.Net
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Util.Store
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Text
Partial Public Class Optionen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick the background JPEG into TextBox1. OpenFileDialog1 is shared with the
    ''' other pickers, so each one sets FileName, extension and checks again before showing it.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        On Error GoTo Err_Button3_Click
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.jpg"
            .CheckPathExists = True
            .DefaultExt = "jpg"
            ' Starts in a fixed folder under the system drive when it exists, otherwise at the
            ' drive root; SYSTEMDRIVE yields a value such as "C:", so the backslash is appended
            ' here.
            If Directory.Exists(System.Environment.GetEnvironmentVariable("SYSTEMDRIVE") & "\2Print\") Then
                .InitialDirectory = System.Environment.GetEnvironmentVariable("SYSTEMDRIVE") & "\2Print\"
            Else
                .InitialDirectory = System.Environment.GetEnvironmentVariable("SYSTEMDRIVE") & "\"
            End If

            .Multiselect = False
            .Title = "Hintergrund Datei auswählen"
            .ShowDialog()
            ' The first two cases leave TextBox1 alone: an empty name or the preset "*.jpg"
            ' pattern still in FileName counts as no choice, so an earlier path stays when no file
            ' was taken.
            If .FileName = "" Or IsDBNull(.FileName) Then
            ElseIf .FileName = "*.jpg" Then
            Else
                Me.TextBox1.Text = .FileName
            End If

        End With
        ' The warning depends only on the text box, so it appears whenever no path is set yet,
        ' whatever the dialog returned.
        If Me.TextBox1.Text = "" Then
            MessageBox.Show("Geben Sie bitte eine Hintergrund-Datei an.", "Hintergrund", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
        End If


Exit_Button3_Click:
        Exit Sub

' Any failure shows its description and leaves through the exit label, so the handler never passes
' an error on to the form.
Err_Button3_Click:
        MsgBox(Err.Description)
        Resume Exit_Button3_Click

    End Sub

    ''' <summary>
    ''' Picks the PDF output folder into TextBox2.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' Angebote PDF Speicherort
        On Error GoTo Err_Button4_Click
        With FolderBrowserDialog1
            .SelectedPath = System.Environment.GetEnvironmentVariable("SYSTEMDRIVE") & "\2Print\PDF_Ausgabe\"
            .ShowNewFolderButton = True
            ' The dialog result is not examined: whatever SelectedPath holds afterwards, including
            ' the preset path, is copied, and only an empty path clears the box and warns.
            .ShowDialog()
            If .SelectedPath = "" Or IsDBNull(.SelectedPath) Then
                Me.TextBox2.Text = ""
                MessageBox.Show("Geben Sie bitte einen Ausgabepfad an.", "PDF-Ausgabepfad", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            Else
                Me.TextBox2.Text = .SelectedPath
            End If
        End With

Exit_Button4_Click:
        Exit Sub

Err_Button4_Click:
        MsgBox(Err.Description)
        Resume Exit_Button4_Click
    End Sub

    ''' <summary>
    ''' Same picking pattern as Button3_Click, for an HTML template into TextBox4. No
    ''' InitialDirectory is set, so the dialog keeps whatever an earlier picker left on the shared
    ''' dialog.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        On Error GoTo Err_Button5_Click
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.html"
            .CheckPathExists = True
            .DefaultExt = "html"
            .Multiselect = False
            .Title = "Vorlage auswählen"
            .ShowDialog()
            If .FileName = "" Or IsDBNull(.FileName) Then
            ' The preset "*.html" still in FileName counts as no choice and leaves TextBox4
            ' unchanged.
            ElseIf .FileName = "*.html" Then
            Else
                Me.TextBox4.Text = .FileName
            End If

        End With
        If Me.TextBox4.Text = "" Then
            MessageBox.Show("Geben Sie bitte eine Vorlagen-Datei an.", "html-Vorlage", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
        End If


Exit_Button5_Click:
        Exit Sub

Err_Button5_Click:
        MsgBox(Err.Description)
        Resume Exit_Button5_Click

    End Sub

    Private Sub Label10_Click(sender As System.Object, e As System.EventArgs) Handles Label10.Click

    End Sub

    ''' <summary>
    ''' Identical to Button5_Click, but it fills TextBox5 with a second HTML template path.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        On Error GoTo Err_Button6_Click
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.html"
            .CheckPathExists = True
            .DefaultExt = "html"
            .Multiselect = False
            .Title = "Vorlage auswählen"
            .ShowDialog()
            If .FileName = "" Or IsDBNull(.FileName) Then
            ElseIf .FileName = "*.html" Then
            Else
                Me.TextBox5.Text = .FileName
            End If

        End With
        If Me.TextBox5.Text = "" Then
            MessageBox.Show("Geben Sie bitte eine Vorlagen-Datei an.", "html-Vorlage", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
        End If


Exit_Button6_Click:
        Exit Sub

Err_Button6_Click:
        MsgBox(Err.Description)
        Resume Exit_Button6_Click

    End Sub

    ''' <summary>
    ''' Fetches the signed-in account's profile from the userinfo endpoint, shows name, e-mail and
    ''' picture, and stores them in the GoogleAuth settings. It returns "OK" on success and "error"
    ''' from the handler. When authorization fails up front, it exits without assigning a value, so
    ''' the caller gets Nothing.
    ''' </summary>
    Private Function FnUserinfoCall() As String
        On Error GoTo Err_FnUserinfoCall
        ' This call refreshes the token when it is near expiry. The second call on the header line
        ' then finds a fresh expiry and simply reads the stored value.
        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If

        ' ApiBaseUrl is a setting with the public host as default, so the service host can be
        ' changed without code changes; the token and Drive calls use the same key.
        Dim endpoint As String = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/oauth2/v3/userinfo"


        Dim request As HttpWebRequest = HttpWebRequest.Create(endpoint)
        request.Method = "GET"
        ' The header value is the token type and the access token joined by one space, for example
        ' Bearer followed by the token.
        request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization)
        request.ContentType = "application/x-www-form-urlencoded"
        request.Accept = "Accept=text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8"


        Dim response As WebResponse = request.GetResponse()

        Using reader As New StreamReader(response.GetResponseStream())
            Dim responseText As String = reader.ReadToEnd()

            Me.TextBox6.Text = responseText
            ' The body is mapped to a string dictionary. A missing key such as "family_name"
            ' raises in the indexer, which jumps to the handler, so the call returns "error"
            ' before any of the settings below are written.
            Dim values = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(responseText)

            Dim sub_ As String = values("sub")
            Dim name As String = values("name")
            Dim given_name As String = values("given_name")
            Dim family_name As String = values("family_name")
            Dim profile As String = values("profile")
            Dim picture As String = values("picture")
            Dim email As String = values("email")

            Me.Label4.Text = name & vbCrLf
            Me.Label4.Text &= email & vbCrLf
            ' Load fetches the picture URL synchronously, so the form waits until the image has
            ' arrived.
            Me.PictureBox1.Load(picture)

            SaveSetting("2Print", "GoogleAuth", "User", name)
            SaveSetting("2Print", "GoogleAuth", "UserEmail", email)
            SaveSetting("2Print", "GoogleAuth", "UserPicturePathUrl", picture)
            ' UserLoggedIn and UserLoggedOff are written as an opposite pair; LogoffFromGoogle
            ' writes the reverse pair.
            SaveSetting("2Print", "GoogleAuth", "UserLoggedIn", "true")
            SaveSetting("2Print", "GoogleAuth", "UserLoggedOff", "false")

        End Using
        Return "OK"

Exit_FnUserinfoCall:
        Exit Function

Err_FnUserinfoCall:
        FnUserinfoCall = "error"
        MsgBox(Err.Description)
        Resume Exit_FnUserinfoCall
    End Function


    ''' <summary>
    ''' Revokes the current token at the accounts revoke endpoint, then deletes the token file
    ''' stored by the first authorization and blanks every GoogleAuth key. It returns True only when
    ''' the response status text is "OK"; any other outcome leaves the settings as they were and
    ''' returns False.
    ''' </summary>
    Function LogoffFromGoogle() As Boolean
        On Error GoTo Err_LogoffFromGoogle
        Dim refToken As String

        LogoffFromGoogle = False

        ' aktuellem Token ohne Token_Type auslesen
        refToken = Mid(GetAuth_DoGoogleAuthorization(), InStr(GetAuth_DoGoogleAuthorization(), " ", CompareMethod.Text) + 1, 1000)

        ' refToken is the header value with its type removed. For "Bearer abc", InStr finds the
        ' space at 7 and Mid starts at 8, giving "abc"; without a space, InStr yields 0 and the
        ' whole value is kept. The token travels in the query string and the posted body is empty,
        ' so ContentLength is 0.
        Dim request As WebRequest = HttpWebRequest.Create(GetSetting("2Print", "GoogleAuth", "AccountsBaseUrl", "https://accounts.google.com") & "/o/oauth2/revoke?token=" & refToken)
        Dim data As String = ""
        Dim byteData() As Byte = Encoding.UTF8.GetBytes(data)

        ' set the Method property of the Request to POST.
        request.Method = "POST"
        ' Set the content type of the data being posted.
        request.ContentType = "application/x-www-form-urlencoded"

        ' Set the ContentLength property of the WebRequest.
        request.ContentLength = byteData.Length

        ' Get the request stream.
        Dim dataStream As Stream = request.GetRequestStream()
        ' Write the data to the request stream.
        dataStream.Write(byteData, 0, byteData.Length)
        ' Close the Stream object.
        dataStream.Close()

        ' Get the response.
        Dim response As HttpWebResponse = request.GetResponse()
        ' Only the literal status text "OK" counts as success. An error status raises inside
        ' GetResponse and reaches the handler, which returns False.
        If response.StatusDescription = "OK" Then
            ' JSON vom Computer löschen
            If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\token\Google.Apis.Auth.OAuth2.Responses.TokenResponse-user") Then
                ' This is the file FileDataStore writes for the key "user", so removing it makes
                ' the next GetAuth_DoFirstGoogleAuthorization run the browser consent again.
                Kill(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\token\Google.Apis.Auth.OAuth2.Responses.TokenResponse-user")
            End If
            SaveSetting("2Print", "GoogleAuth", "User", "")
            SaveSetting("2Print", "GoogleAuth", "UserEmail", "")
            SaveSetting("2Print", "GoogleAuth", "UserPicturePathUrl", "")
            SaveSetting("2Print", "GoogleAuth", "UserLoggedIn", "false")
            SaveSetting("2Print", "GoogleAuth", "UserLoggedOff", "true")

            ' With expires_in_datetime blanked, CDate fails in IsExpired, which then returns
            ' False.
            SaveSetting("2Print", "GoogleAuth", "access_token", "")
            SaveSetting("2Print", "GoogleAuth", "token_type", "")
            SaveSetting("2Print", "GoogleAuth", "expires_in", "")
            SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", "")
            SaveSetting("2Print", "GoogleAuth", "refresh_token", "")
            SaveSetting("2Print", "GoogleAuth", "scope", "")
            SaveSetting("2Print", "GoogleAuth", "id_token", "")
            LogoffFromGoogle = True
            MsgBox("Sie wurden erfolgreich abgemeldet!")
            ' Button7 is enabled and focused and Button8 disabled, flipping which of the two can
            ' be pressed.
            Button7.Enabled = True
            Button7.Select()
            Button8.Enabled = False
        End If
        response.Close()

Exit_LogoffFromGoogle:
        Exit Function

Err_LogoffFromGoogle:
        LogoffFromGoogle = False
        MsgBox(Err.Description)
        Resume Exit_LogoffFromGoogle

    End Function


    ''' <summary>
    ''' Returns an Authorization header value of the form "type token". When IsExpired reports the
    ''' stored token within 60 seconds of expiry, it trades the stored refresh token for a new
    ''' access token at ApiBaseUrl plus /oauth2/v4/token and stores the result. Otherwise it joins
    ''' the stored token_type and access_token, and any failure returns "error", which callers
    ''' compare against.
    ''' </summary>
    Function GetAuth_DoGoogleAuthorization() As String
        'Authorisierung und Token holen
        On Error GoTo Err_GetAuth_DoGoogleAuthorization

        Dim fileName As String
        If IsExpired() = True Then
            fileName = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"

            ' Read the file as one string.
            Dim myFile As String = My.Computer.FileSystem.ReadAllText(fileName)

            ' Parse the file contents.
            Dim obj = JObject.Parse(myFile)

            ' client_id and client_secret come from the "installed" section of the file that
            ' GetLoginJsonSourceFile copies in; a missing file or section raises and yields
            ' "error".
            Dim client_id As String = obj("installed")("client_id")
            Dim client_secret As String = obj("installed")("client_secret")

            Dim client_refresh_token As String
            ' This method only reads refresh_token and never replaces it, so the one stored by
            ' GetAuth_DoFirstGoogleAuthorization is sent on every refresh.
            client_refresh_token = GetSetting("2Print", "GoogleAuth", "refresh_token", "")
            Dim request As WebRequest = HttpWebRequest.Create(GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/oauth2/v4/token")
            Dim data As String = "client_id=" + client_id + "&client_secret=" + client_secret + "&refresh_token=" + client_refresh_token + "&grant_type=refresh_token"
            Dim byteData() As Byte = Encoding.UTF8.GetBytes(data)

            ' set the Method property of the Request to POST.
            request.Method = "POST"
            ' Set the content type of the data being posted.
            request.ContentType = "application/x-www-form-urlencoded"
            ' Set the ContentLength property of the WebRequest.
            request.ContentLength = byteData.Length

            ' Get the request stream.
            Dim dataStream As Stream = request.GetRequestStream()
            ' Write the data to the request stream.
            dataStream.Write(byteData, 0, byteData.Length)
            ' Close the Stream object.
            dataStream.Close()

            ' Get the response.
            Dim response As WebResponse = request.GetResponse()
            ' Get the stream containing content returned by the server.
            dataStream = response.GetResponseStream()
            ' Open the stream using a StreamReader for easy access.
            Dim reader As New StreamReader(dataStream)
            ' Read the content.
            Dim responseFromServer As String = reader.ReadToEnd()

            Dim newobj = JObject.Parse(responseFromServer)

            ' Get the access token from the parsed contents.
            Dim access_token As String = newobj("access_token")
            Dim expires_in As String = newobj("expires_in")
            Dim scope As String = newobj("scope")
            Dim token_type As String = newobj("token_type")
            Dim id_token As String = newobj("id_token")

            ' Save for later us maybe
            SaveSetting("2Print", "GoogleAuth", "access_token", access_token)
            SaveSetting("2Print", "GoogleAuth", "token_type", token_type)

            SaveSetting("2Print", "GoogleAuth", "expires_in", expires_in)
            ' IsExpired compares against this value. With expires_in "3599" at 10:00:00, it stores
            ' 10:59:59, saved as text and read back by CDate.
            SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", AddSeconds(Now, CLng(expires_in)))

            SaveSetting("2Print", "GoogleAuth", "scope", scope)
            SaveSetting("2Print", "GoogleAuth", "id_token", id_token)


            reader.Close()
            dataStream.Close()
            response.Close()

            ' The type and token are joined by exactly one space; LogoffFromGoogle relies on that
            ' space to split the type off.
            GetAuth_DoGoogleAuthorization = token_type & " " & access_token

        Else
            ' This branch makes no network call. When nothing has been stored yet, IsExpired fails
            ' and returns False, so the result here is a single space rather than "error".
            GetAuth_DoGoogleAuthorization = GetSetting("2Print", "GoogleAuth", "token_type", "") & " " & GetSetting("2Print", "GoogleAuth", "access_token", "")
        End If

Exit_GetAuth_DoGoogleAuthorization:
        Exit Function

Err_GetAuth_DoGoogleAuthorization:
        ' No message is shown here; callers such as FnUserinfoCall react to the "error" return.
        GetAuth_DoGoogleAuthorization = "error"
        Resume Exit_GetAuth_DoGoogleAuthorization
    End Function

    ''' <summary>
    ''' Runs the first interactive authorization: it makes sure the client secret file exists, lets
    ''' the Google broker run the consent flow, and stores every token field in the GoogleAuth
    ''' settings. It returns the header value on success and "error" otherwise.
    ''' </summary>
    Function GetAuth_DoFirstGoogleAuthorization() As String
        On Error GoTo Err_GetAuth_DoFirstGoogleAuthorization
        Dim filefullname As String

        filefullname = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"

        ' When the file is missing, the user is asked to pick one, which GetLoginJsonSourceFile
        ' copies to this path; cancelling returns "error" without a message.
        If Not File.Exists(filefullname) Then
            If GetLoginJsonSourceFile = True Then
                If Not File.Exists(filefullname) Then
                    MsgBox("Die benötigte Datei für die Authentfizierung der App 2Print konnte nicht gefunden werden.", MsgBoxStyle.Critical)
                    Return "error"
                End If
            Else
                Return "error"
            End If
        End If


        Dim credential As UserCredential = Nothing

        Using stream = New FileStream(filefullname, FileMode.Open, FileAccess.Read)
            ' With True, FileDataStore uses this folder as given and keeps the token for the key
            ' "user" in the file that LogoffFromGoogle and the handler below delete. The broker
            ' call is awaited through Result, so the form's thread blocks until consent finishes
            ' or fails.
            Dim credPath As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\token"

            'Bug: problem, if "Scope" is changed, you have to delete the file
            credential = GoogleWebAuthorizationBroker.AuthorizeAsync(GoogleClientSecrets.Load(stream).Secrets, Scopes, "user", CancellationToken.None, New FileDataStore(credPath, True)).Result

        End Using

        ' These are the same keys the refresh path writes, plus refresh_token, which only this
        ' method stores.
        SaveSetting("2Print", "GoogleAuth", "access_token", credential.Token.AccessToken)
        SaveSetting("2Print", "GoogleAuth", "token_type", credential.Token.TokenType)

        SaveSetting("2Print", "GoogleAuth", "expires_in", credential.Token.ExpiresInSeconds)
        ' Expiry counts from the issue time, converted to local time to match Now in IsExpired; a
        ' token issued at 10:00 local with 3600 seconds expires at 11:00.
        SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", AddSeconds(credential.Token.IssuedUtc.ToLocalTime(), credential.Token.ExpiresInSeconds))

        SaveSetting("2Print", "GoogleAuth", "refresh_token", credential.Token.RefreshToken)
        SaveSetting("2Print", "GoogleAuth", "scope", credential.Token.Scope)
        SaveSetting("2Print", "GoogleAuth", "id_token", credential.Token.IdToken)

        ' Same "type token" shape that GetAuth_DoGoogleAuthorization returns.
        Return credential.Token.TokenType & " " & credential.Token.AccessToken

Exit_GetAuth_DoFirstGoogleAuthorization:
        Exit Function

Err_GetAuth_DoFirstGoogleAuthorization:
        ' Deleting the stored token makes the next attempt start from a fresh consent. Kill raises
        ' when no file matches, so it runs only for an existing token file.
        If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\token\Google.Apis.Auth.OAuth2.Responses.TokenResponse-user") Then
            Kill(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\token\Google.Apis.Auth.OAuth2.Responses.TokenResponse-user")
        End If
        GetAuth_DoFirstGoogleAuthorization = "error"
        Resume Exit_GetAuth_DoFirstGoogleAuthorization
    End Function

    ''' <summary>
    ''' DateAdd with "s" adds n seconds, so 10:00:00 plus 90 gives 10:01:30, and a negative n goes
    ''' back.
    ''' </summary>
    Function AddSeconds(d As DateTime, n As Long) As DateTime
        Return DateAdd("s", n, d)
    End Function

    ''' <summary>
    ''' True when the stored expiry is less than 60 seconds ahead, so a token is refreshed a minute
    ''' early: with expiry 10:00:00 and now 09:59:30, 10:00:30 is later and the result is True. An
    ''' empty or unreadable expiry makes CDate raise, and the handler returns False.
    ''' </summary>
    Function IsExpired() As Boolean
        On Error GoTo Err_IsExpired
        Return Now().AddSeconds(60) > CDate(GetSetting("2Print", "GoogleAuth", "expires_in_datetime", ""))

Exit_IsExpired:
        Exit Function
Err_IsExpired:
        IsExpired = False
        Resume Exit_IsExpired
    End Function

    ''' <summary>
    ''' Lets the user choose the client secret JSON and copies it, overwriting, to the fixed path
    ''' the authorization methods read. It returns True only after the copy. Cancel returns False
    ''' silently, and a failed copy shows the error and returns False.
    ''' </summary>
    Function GetLoginJsonSourceFile() As Boolean
        On Error GoTo Err_GetLoginJsonSourceFile
        Dim lcSrcPDFName As String = ""

        GetLoginJsonSourceFile = False
        With OpenFileDialog1
            .FileName = "*.json"
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)

            .Multiselect = False
            .Title = "Google Client Secret 2Print Zugang"
            .CheckFileExists = True
            .CheckPathExists = True
            ' Filter and AddExtension stay set on the shared OpenFileDialog1 afterwards, since the
            ' other pickers do not reset them.
            .AddExtension = True
            .DefaultExt = "*.json"
            .Filter = "Json-Datei (*.json)|*.json"
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            End If


            lcSrcPDFName = .FileName


            File.Copy(lcSrcPDFName, Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json", True)
            GetLoginJsonSourceFile = True
        End With
Exit_GetLoginJsonSourceFile:
        Exit Function

Err_GetLoginJsonSourceFile:
        MsgBox(Err.Description & " " & Err.Number)
        GetLoginJsonSourceFile = False
        Resume Exit_GetLoginJsonSourceFile
    End Function


    ''' <summary>
    ''' Restores the default patterns into the four regex text boxes.
    ''' </summary>
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        'RegExt_EMail, RegExt_DocDate, RegExt_Betreff, RegexAngebotNr
        On Error GoTo Err_Button9_Click
        Me.RegExt_EMail.Text = "\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*"
        ' Accepts day.month.year for years 1900 to 2099, with day ranges per month. 29.02 matches
        ' only through the last branch, whose year must end in a two-digit multiple of four, so
        ' 29.02.2024 matches but 29.02.2023 does not.
        Me.RegExt_DocDate.Text = "(((((0[1-9])|(1\d)|(2[0-8])).((0[1-9])|(1[0-2])))|((31.((0[13578])|(1[02])))|((29|30).((0[1,3-9])|(1[0-2]))))).((20[0-9][0-9])|(19[0-9][0-9])))|((29.02.(19|20)(([02468][048])|([13579][26]))))$"
        ' Matches subjects such as "Projekt AB-12/Upd003": two or three capitals with an optional
        ' digit, a dash, one to four digits and a three-digit update number.
        Me.RegExt_Betreff.Text = "(Projekt ([A-Z]{2,3}|[A-Z]{2,3}\d)-\d{1,4}\/Upd\d{3})"
        ' Matches numbers such as "AB12345678/123456": a letter or digit prefix, six to eight
        ' digits, a slash and six digits.
        Me.RegexAngebotNr.Text = "(([A-Z]{2,3}|[A-Z]{2}|[A-Z]{2,3}\d|\d{2,3})(\d{6,8})\/(\d{6}))"

Exit_Button9_Click:
        Exit Sub

Err_Button9_Click:
        MsgBox(Err.Description & " " & Err.Number)
        Resume Exit_Button9_Click
    End Sub

    ''' <summary>
    ''' Adds or removes an ignore-list entry depending on the button text, which the list box
    ''' handlers switch. In "löschen" mode the text in TextBox7 is removed from ListBox1; otherwise
    ''' it is added once ValidateEmail accepts it.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        On Error GoTo Err_Button10_Click
        If Button10.Text = "löschen" Then
            ' Remove takes out the first equal entry and does nothing when none matches.
            Me.ListBox1.Items.Remove(Me.TextBox7.Text)
            TextBox7.Text = ""
            Button10.Text = "hinzufügen"
        Else
            If ValidateEmail(Me.TextBox7.Text) = True Then
                ' Add does no duplicate check, so the same address can appear twice and is then
                ' joined twice by SetIgnoreMailAddressesString.
                Me.ListBox1.Items.Add(Me.TextBox7.Text)
                Me.TextBox7.Text = ""
            Else
                MsgBox("Der eingegebene Wert entspricht keiner E-Mail Adresse und kann daher nicht eingetragen werden!", MsgBoxStyle.Critical, "2Print")
                Exit Sub
            End If

        End If

Exit_Button10_Click:
        Exit Sub

Err_Button10_Click:
        MsgBox(Err.Description & " " & Err.Number)
        Resume Exit_Button10_Click
    End Sub

    ''' <summary>
    ''' Puts the double-clicked entry into TextBox7 and switches Button10 to delete mode. Click
    ''' fires before DoubleClick, so ListBox1_Click resets the mode first and this handler sets it
    ''' last; with nothing selected, ToString raises and the error is shown.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles ListBox1.DoubleClick
        On Error GoTo Err_Button11_Click

        Me.TextBox7.Text = Me.ListBox1.SelectedItem().ToString
        Button10.Text = "löschen"
Exit_Button11_Click:
        Exit Sub

Err_Button11_Click:
        MsgBox(Err.Description & " " & Err.Number)
        Resume Exit_Button11_Click
    End Sub

    ''' <summary>
    ''' A single click leaves delete mode and empties TextBox7, so a new address can be typed for
    ''' adding.
    ''' </summary>
    Private Sub ListBox1_Click(sender As System.Object, e As System.EventArgs) Handles ListBox1.Click
        On Error GoTo Err_ListBox1_Click

        Me.TextBox7.Text = ""
        Button10.Text = "hinzufügen"
Exit_ListBox1_Click:
        Exit Sub

Err_ListBox1_Click:
        MsgBox(Err.Description & " " & Err.Number)
        Resume Exit_ListBox1_Click
    End Sub

    ''' <summary>
    ''' Joins all list entries with commas, then shows the result and copies it to the clipboard,
    ''' using the same joining as SetIgnoreMailAddressesString.
    ''' </summary>
    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs)
        Dim x As String = ""
        For Each item In Me.ListBox1.Items
            x = x & item.ToString & ","
        Next

        If x.EndsWith(",") Then
            x = Mid(x, 1, Len(x) - 1)
        End If
        MsgBox(x)
        Clipboard.SetText(x)

    End Sub

    ''' <summary>
    ''' Joins the ignore list into one comma-separated string: entries "a" and "b" build "a,b," and
    ''' the trailing comma is cut to give "a,b". An empty list gives "".
    ''' </summary>
    Function SetIgnoreMailAddressesString() As String
        On Error GoTo Err_SetIgnoreMailAddressesString
        Dim x As String = ""
        For Each item In Me.ListBox1.Items
            x = x & item.ToString & ","
        Next

        If x.EndsWith(",") Then
            x = Mid(x, 1, Len(x) - 1)
        End If
        Return x
Exit_SetIgnoreMailAddressesString:
        Exit Function

Err_SetIgnoreMailAddressesString:
        ' On failure, the return is a fixed list of error words instead of an empty string, so the
        ' caller still receives a non-empty comma list.
        SetIgnoreMailAddressesString = "fehler,Fehler,Error,error"
        MsgBox(Err.Description & " " & Err.Number)
        Resume Exit_SetIgnoreMailAddressesString
    End Function

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        On Error GoTo Err_LinkLabel1_LinkClicked
        ' The label text is handed to the shell, which opens it with its registered program, for
        ' example a URL in the default browser.
        System.Diagnostics.Process.Start(LinkLabel1.Text)
Exit_LinkLabel1_LinkClicked:
        Exit Sub
Err_LinkLabel1_LinkClicked:
        MsgBox(Err.Description & " " & Err.Number)
        Resume Exit_LinkLabel1_LinkClicked
    End Sub

    ''' <summary>
    ''' Asks the Drive v3 files endpoint for the item whose ID is FileFolderStr and returns True
    ''' when the response carries a non-empty "id". FileFolderStr is appended to the URL unchanged,
    ''' so it has to be an item ID.
    ''' </summary>
    Private Function GoogleDrive_GETFileFileExists(FileFolderStr As String) As Boolean
        On Error GoTo Err_GoogleDrive_GETFileFileExists
        GoogleDrive_GETFileFileExists = False
        Dim FileID As String = ""

        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If
        Dim endpoint As String = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/drive/v3/files/" & FileFolderStr
        Dim request As HttpWebRequest = HttpWebRequest.Create(endpoint)
        request.Method = "GET"
        request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization)
        request.ContentType = "application/x-www-form-urlencoded"
        request.Accept = "Accept=application/json"

        Dim response As WebResponse = request.GetResponse()
        Using reader As New StreamReader(response.GetResponseStream())
            Dim responseText As String = reader.ReadToEnd()

            ' Only "id" is read; a response without it raises in the indexer, which reaches the
            ' handler and yields False with a message.
            Dim values = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(responseText)

            FileID = values("id")

        End Using

        If FileID <> "" Then
            Return True
        Else
            Return False
        End If

Exit_GoogleDrive_GETFileFileExists:
        Exit Function
Err_GoogleDrive_GETFileFileExists:
        ' A failure numbered 5 whose message contains "(404)" means the item was not found and
        ' returns False with no message. Every other failure is shown with its number and also
        ' yields False.
        If Err.Number = 5 And InStr(Err.Description, "(404)", CompareMethod.Text) > 0 Then
            Return False
        Else
            GoogleDrive_GETFileFileExists = False
            MsgBox(Err.Number & "; " & Err.Description)
            Resume Exit_GoogleDrive_GETFileFileExists
        End If

    End Function

End Class
