''' <summary>
''' Tests the add-in's Google sign-in, sign-out, token refresh and the Gmail, Tasks and Calendar
''' output made from the Options form and the ribbon, reading results back from the GoogleAuth
''' settings and the recorded Google items. The sign-in tests rely on the consent token file that
''' AwaitConsent polls for. The failed sign-in test deletes that file inside WithGoogleHeld and
''' waits for it to return at the end, so later tests find it again. Private ribbon members such as
''' CreateMimeMessageMultipart and CreateGoogleGmailEmail are reached through Invoke to check the
''' MIME text and their "ERROR n" results directly.
''' </summary>
Public Class GoogleTests

    ''' <summary>
    ''' The file name follows the Google auth library's file data store naming for the token
    ''' response of the key "user"; its existence marks a given consent.
    ''' </summary>
    Private Shared ReadOnly TokenFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "AppData", "Local", "BribeZa", "2Print", "token", "Google.Apis.Auth.OAuth2.Responses.TokenResponse-user")

    ''' <summary>Waits until the Google stand-in's consent stands in the token folder.</summary>
    Private Shared Sub AwaitConsent()
        ' Polls at most 50 times with 100 ms pauses, about five seconds, and returns without error
        ' even if the file never appears.
        For i As Integer = 1 To 50
            If File.Exists(TokenFile) Then Exit For
            Threading.Thread.Sleep(100)
        Next
    End Sub

    <Fact>
    Public Sub SignInShowsTheAccountAndEnablesDriveSignOutClearsIt()
        CleanMachine()
        InstalledWord()
        UseGoogleStandIn()
        ' Without a client secret, "Anmelden" asks for one.
        Dim secret As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "AppData", "Local", "BribeZa", "2Print", "client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json")
        ' Moving the client secret away makes "Anmelden" ask for one; Choose supplies the moved
        ' file to that pick, and the file is back in place afterwards.
        File.Move(secret, Path.Combine(Root, "client_secret.json"))
        Choose(Path.Combine(Root, "client_secret.json"))
        ' The consent lies two hours back: its token has expired and is refreshed at once.
        AwaitConsent()
        Dim consent = Newtonsoft.Json.Linq.JObject.Parse(File.ReadAllText(TokenFile))
        ' Both Issued and IssuedUtc are moved back, so the token reads as expired whichever of the
        ' two is used.
        consent("Issued") = Now.AddHours(-2)
        consent("IssuedUtc") = Date.UtcNow.AddHours(-2)
        File.WriteAllText(TokenFile, consent.ToString())
        Dim options As New _2Print.Optionen()
        options.Show()
        Raise(Control(Of System.Windows.Forms.Button)(options, "Button7"), "OnClick", EventArgs.Empty)
        Assert.True(File.Exists(secret))
        Assert.NotEqual(CStr(consent("access_token")), GetSetting("2Print", "GoogleAuth", "access_token"))
        ' A refreshed token's expiry lies more than 50 minutes ahead.
        Assert.True(CDate(GetSetting("2Print", "GoogleAuth", "expires_in_datetime")) > Now.AddMinutes(50))
        Assert.Equal("Anna Berger" & vbCrLf & "anna.berger@dalvavan.example" & vbCrLf, Control(Of Label)(options, "Label4").Text)
        ' Once signed in, Button7 is disabled and the label shows the account name and e-mail,
        ' each ending in a line break.
        Assert.False(Control(Of System.Windows.Forms.Button)(options, "Button7").Enabled)
        Assert.Equal("true", GetSetting("2Print", "GoogleAuth", "UserLoggedIn"))
        Assert.Equal("anna.berger@dalvavan.example", GetSetting("2Print", "GoogleAuth", "UserEmail"))
        Assert.StartsWith("1//", GetSetting("2Print", "GoogleAuth", "refresh_token"))
        options.Close()

        Dim ribbon = StartWord()
        ' Both ribbon send buttons are enabled after a completed sign-in.
        Assert.True(Button(ribbon, "AngebviaGoogleDrive").Enabled)
        Assert.True(Button(ribbon, "Button3").Enabled)

        ' Sign-out and sign-in again follow each other three times in the same Word; each sign-out
        ' revokes the token and clears the account, each sign-in brings it back with a new token.
        For round As Integer = 1 To 3
            Dim signedIn As String = GetSetting("2Print", "GoogleAuth", "access_token")
            options = New _2Print.Optionen()
            options.Show()
            Answer("Sie wurden erfolgreich abgemeldet!", "OK")
            Raise(Control(Of System.Windows.Forms.Button)(options, "Button8"), "OnClick", EventArgs.Empty)
            options.Close()
            Assert.Equal(0, Unanswered)
            ' Sign-out empties all ten account and token keys and sets UserLoggedIn to "false".
            For Each key In {"User", "UserEmail", "UserPicturePathUrl", "access_token", "token_type", "expires_in", "expires_in_datetime", "refresh_token", "scope", "id_token"}
                Assert.Equal("", GetSetting("2Print", "GoogleAuth", key))
            Next
            Assert.Equal("false", GetSetting("2Print", "GoogleAuth", "UserLoggedIn"))
            ' The token held before sign-out is now refused by the userinfo endpoint with 401
            ' Unauthorized. The response is closed so its connection is not kept.
            Dim revoked = Assert.Throws(Of Net.WebException)(Sub()
                                                                  Dim check = Net.WebRequest.Create(GoogleAddress & "/oauth2/v3/userinfo")
                                                                  check.Headers.Add("Authorization", "Bearer " & signedIn)
                                                                  check.GetResponse().Close()
                                                              End Sub)
            Assert.Equal(Net.HttpStatusCode.Unauthorized, CType(revoked.Response, Net.HttpWebResponse).StatusCode)
            revoked.Response.Close()

            ' Sign-in again needs the consent file present before Button7 is raised.
            AwaitConsent()
            options = New _2Print.Optionen()
            options.Show()
            Raise(Control(Of System.Windows.Forms.Button)(options, "Button7"), "OnClick", EventArgs.Empty)
            Assert.False(Control(Of System.Windows.Forms.Button)(options, "Button7").Enabled)
            options.Close()
            Assert.Equal("anna.berger@dalvavan.example", GetSetting("2Print", "GoogleAuth", "UserEmail"))
            Assert.Equal(GooglePictureAddress & "/picture.png", GetSetting("2Print", "GoogleAuth", "UserPicturePathUrl"))
            ' Each round gets a new access token, differing from the one revoked in this round and
            ' starting with "ya29.".
            Assert.NotEqual(signedIn, GetSetting("2Print", "GoogleAuth", "access_token"))
            Assert.StartsWith("ya29.", GetSetting("2Print", "GoogleAuth", "access_token"))
        Next
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub SignInThatFailsLeavesTheUserSignedOut()
        CleanMachine()
        InstalledWord()
        Dim secret As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "AppData", "Local", "BribeZa", "2Print", "client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json")
        File.WriteAllText(Path.Combine(Root, "kein_secret.json"), "{}")
        ' No consent was ever given: the client-secret pick is cancelled, then a JSON file that is no
        ' client secret is picked.
        WithGoogleHeld(Sub()
                           ' Both the token file and the client secret are deleted, so neither an
                           ' old consent nor a secret is at hand.
                           If File.Exists(TokenFile) Then File.Delete(TokenFile)
                           If File.Exists(secret) Then File.Delete(secret)
                           Dim options As New _2Print.Optionen()
                           options.Show()
                           Choose(cancel:=True)
                           Raise(Control(Of System.Windows.Forms.Button)(options, "Button7"), "OnClick", EventArgs.Empty)
                           Choose(Path.Combine(Root, "kein_secret.json"))
                           Raise(Control(Of System.Windows.Forms.Button)(options, "Button7"), "OnClick", EventArgs.Empty)
                           ' Button7 still enabled means neither the cancelled pick nor the
                           ' invalid secret signed the user in.
                           Assert.True(Control(Of System.Windows.Forms.Button)(options, "Button7").Enabled)
                           options.Close()
                       End Sub)
        Assert.Equal("false", GetSetting("2Print", "GoogleAuth", "UserLoggedIn"))
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
        ' The stand-in's consent stands in the token folder again for the tests that follow.
        UseGoogleStandIn()
        AwaitConsent()
    End Sub

    <Fact>
    Public Sub MailButtonMakesAGmailDraftWithTheReminderTask()
        CleanMachine()
        Dim ribbon = InstalledWord(Document("Angebot_4711.txt", "10.12.2026", "10.12.2030"))
        SignIn()
        File.WriteAllText(Path.Combine(Root, "angebot.html"), "<html><body><p>XXXUSERNAMEXXX</p></body></html>")
        SaveSetting("2Print", "PDF", "Angebot_HTML_body", Path.Combine(Root, "angebot.html"))
        ' OutlookTask set to 1 switches the reminder on for the mail button.
        SaveSetting("2Print", "PDF", "OutlookTask", 1)
        Invoke(ribbon, "LoadUserSettings")
        ' A task is the reminder unless the calendar is chosen, also where that was never stored.
        DeleteSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks")
        Button(ribbon, "PDFMail").PerformClick()
        Assert.Empty(Seen)
        ' Mailing goes to Gmail only, so no Outlook mail item appears.
        Assert.Empty(OutlookItems("mail"))
        Dim draft As String = GoogleItems("draft").Single()
        Assert.Contains("to: max.mustermann@kunde.at;" & vbLf, draft)
        ' Header words are Q-encoded as UTF-8, with spaces written as underscores.
        Assert.Contains("subject: =?UTF-8?Q?Angebot_Projekt_MM-4711/Upd001?=" & vbLf, draft)
        Assert.Contains("from: =?UTF-8?Q?Anna_Berger?=<anna.berger@dalvavan.example>" & vbLf, draft)
        Assert.Contains("Content-Disposition: attachment; filename=""Angebot_4711.txtBG.pdf""", draft)
        ' The body carries the salutation and the signed-in user's name in place of
        ' XXXUSERNAMEXXX.
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("<html><body><p>Sehr geehrter Herr Mustermann!</p><p>Anna Berger</p></body></html>")), draft)
        Assert.Contains("mail.google.com/mail/u/0/#drafts/t", Opened("#drafts/"))
        ' The reminder falls twelve days after the document's date, a Sunday, so it moves to Monday.
        Dim task = Newtonsoft.Json.Linq.JObject.Parse(GoogleItems("task").Single())
        Assert.Equal("Max Mustermann - 0664 1234567 - Angebot MM-4711/Upd001 nachrufen", CStr(task("title")))
        ' 10.12.2030 plus twelve days is Sunday 22.12.2030, so the due date becomes Monday
        ' 23.12.2030, compared in UTC.
        Assert.Equal(New Date(2030, 12, 23, 10, 0, 0), CDate(task("due")).ToUniversalTime())

        SaveSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", 1)
        Button(ribbon, "PDFMail").PerformClick()
        Dim calendarEvent = Newtonsoft.Json.Linq.JObject.Parse(GoogleItems("event").Single())
        ' With the calendar chosen, the reminder becomes a one-hour event on the same Monday, from
        ' 11:00 to 12:00.
        Assert.Equal(New Date(2030, 12, 23, 11, 0, 0), calendarEvent("start")("dateTime").ToObject(Of Date)())
        Assert.Equal(New Date(2030, 12, 23, 12, 0, 0), calendarEvent("end")("dateTime").ToObject(Of Date)())
        Assert.Equal("büro", CStr(calendarEvent("location")))
        ' A missing attachment or an invalid address ends before anything reaches Gmail.
        Assert.Equal("ERROR 2", Invoke(ribbon, "CreateGoogleGmailEmail", False, "k@kunde.at", "x", "y", {Root & "\fehlt.pdf"}, "", "", "", ""))
        Answer("Sie haben keine gültige E-Mail-Adresse Type: 'AN:' angegeben!", "OK")
        Assert.Equal("ERROR 3", Invoke(ribbon, "CreateGoogleGmailEmail", True, "kein Empfänger", "x", "y", New String() {}, "", "", "", ""))
        ' The two clicks made two drafts, and the error cases added neither a draft nor a sent
        ' mail.
        Assert.Equal(2, GoogleItems("draft").Length)
        Assert.Empty(GoogleItems("sent"))
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub CollectedSendPutsEveryPreparedFileIntoOneDraft()
        CleanMachine()
        Dim ribbon = InstalledWord()
        SignIn()
        File.WriteAllText(Path.Combine(Root, "angebot.html"), "<html><body></body></html>")
        SaveSetting("2Print", "PDF", "Angebot_HTML_body", Path.Combine(Root, "angebot.html"))
        Invoke(ribbon, "LoadUserSettings")
        Answer("Für den Versand vorbereitet!", "OK")
        Button(ribbon, "Button4").PerformClick()
        File.Move(Path.Combine(Prepared, "Angebot_4711.txtBG.pdf"), Path.Combine(Prepared, "Angebot_4700.txtBG.pdf"))
        DeleteSetting("2Print", "PDF", "OutlookTask")
        ' Button5 sends every prepared file in one draft, then removes the Prepared folder.
        Button(ribbon, "Button5").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
        Dim draft As String = GoogleItems("draft").Single()
        Assert.Contains("filename=""Angebot_4711.txtBG.pdf""", draft)
        Assert.Contains("Angebot_4700.txtBG.pdf""" & vbLf, draft)
        Assert.False(Directory.Exists(Prepared))
    End Sub

    <Fact>
    Public Sub TokenIsRefreshedOnlyOnceExpired()
        CleanMachine()
        InstalledWord()
        SignIn()
        Dim ribbon = StartWord()
        Dim stored As String = GetSetting("2Print", "GoogleAuth", "access_token")
        ' An unexpired token is returned unchanged, with the "Bearer " prefix.
        Assert.Equal("Bearer " & stored, _2Print.Funktionen.GetAuth_DoGoogleAuthorization())
        SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", CStr(Now.AddMinutes(-5)))
        Dim refreshed As String = _2Print.Funktionen.GetAuth_DoGoogleAuthorization()
        Assert.NotEqual("Bearer " & stored, refreshed)
        Assert.Equal("Bearer " & GetSetting("2Print", "GoogleAuth", "access_token"), refreshed)
        Assert.True(CDate(GetSetting("2Print", "GoogleAuth", "expires_in_datetime")) > Now.AddMinutes(50))
        ' A token that expired half a minute ago is refreshed as well.
        SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", CStr(Now.AddSeconds(-30)))
        ' Each refresh gives a new token, even when the expiry lies only 30 seconds back.
        Assert.NotEqual(refreshed, _2Print.Funktionen.GetAuth_DoGoogleAuthorization())
        ' An unknown refresh token makes the refresh fail; the authorization then returns "error".
        SaveSetting("2Print", "GoogleAuth", "refresh_token", "1//unknown")
        SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", CStr(Now.AddMinutes(-5)))
        ' The refused refresh leaves its response open, as it does with Google; in a domain of its own the
        ' connection it holds is none of those the other tests get to the stand-in.
        Dim refusal As AppDomain = AppDomain.CreateDomain("refused refresh", Nothing, AppDomain.CurrentDomain.SetupInformation)
        ' Statics are not shared between domains, so the result comes back through SetData and
        ' GetData before the domain is unloaded.
        refusal.DoCallBack(AddressOf RefreshInThisDomain)
        Assert.Equal("error", refusal.GetData("authorization"))
        AppDomain.Unload(refusal)
    End Sub

    Private Shared Sub RefreshInThisDomain()
        ' The culture in the new domain is set to de-AT before the authorization reads its stored
        ' settings.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-AT")
        AppDomain.CurrentDomain.SetData("authorization", _2Print.Funktionen.GetAuth_DoGoogleAuthorization())
    End Sub

    <Fact>
    Public Sub MimeMessageEncodesSubjectBodyAndEachAttachment()
        CleanMachine()
        Dim ribbon = InstalledWord()
        SaveSetting("2Print", "GoogleAuth", "User", "Jörg Müller")
        Dim first As String = Root & "\a.pdf"
        Dim second As String = Root & "\b.pdf"
        File.WriteAllText(first, "eins")
        File.WriteAllText(second, "zwei")
        Dim mime As String = CStr(Invoke(ribbon, "CreateMimeMessageMultipart", False, "k@kunde.at", "Angebot für Größe 4", "<p>Grüße</p>", {first, second}, "", "", "", ""))
        ' Worked example: ü becomes =C3=BC, ö becomes =C3=B6, ß becomes =C3=9F and each space
        ' becomes "_".
        Assert.Contains("subject: =?UTF-8?Q?Angebot_f=C3=BCr_Gr=C3=B6=C3=9Fe_4?=" & vbLf, mime)
        Assert.Contains("from: =?UTF-8?Q?J=C3=B6rg_M=C3=BCller?=<", mime)
        Assert.Contains("Content-Type: text/html; charset=""utf-8""", mime)
        Dim boundary As String = Text.RegularExpressions.Regex.Match(mime, "boundary=""([^""]+)""").Groups(1).Value
        ' The message ends with the closing boundary, which is the boundary text wrapped in "--"
        ' on both sides.
        Assert.EndsWith(vbLf & "--" & boundary & "--", mime)
        ' Without the Keywords header an empty line still ends the headers, with or without attachments.
        For Each message As String In {CStr(Invoke(ribbon, "CreateMimeMessageMultipart", False, "k@kunde.at", "x", "y", {first}, "", "", "", "NO_Keyword")),
                                       CStr(Invoke(ribbon, "CreateMimeMessageMultipartNoAttachment", False, "k@kunde.at", "x", "y", "", "", "", "NO_Keyword"))}
            boundary = Text.RegularExpressions.Regex.Match(message, "boundary=""([^""]+)""").Groups(1).Value
            ' The subject header is followed by a blank line and then the first boundary line.
            Assert.Contains("subject: =?UTF-8?Q?x?=" & vbLf & vbLf & "--" & boundary & vbLf, message)
            Assert.EndsWith(vbLf & "--" & boundary & "--", message)
        Next
        Assert.Contains(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("<p>Grüße</p>")), mime)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(mime, "Content-Disposition: attachment").Count)
        ' Each attachment's Base64 content follows its filename header after one blank line; the
        ' second file shows this order.
        Assert.Contains("filename=""b.pdf""" & vbLf & vbLf & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("zwei")), mime)
        ' A single missing file among the attachments is enough for "ERROR 2", even when the first
        ' file exists.
        Assert.Equal("ERROR 2", Invoke(ribbon, "CreateMimeMessageMultipart", False, "k@kunde.at", "x", "y", {first, Root & "\fehlt.pdf"}, "", "", "", ""))
    End Sub

End Class
