' Runs Google Drive checks, Google sign-in and sign-out, and PDF path pickers for the options
' form. Link clicks pass the text of file fields to GoogleDrive_GETFileFileExists: either all
' fifteen product fields at once, reporting how many were not found, or the VET field alone, with
' a found or not-found message. The sign-in button runs the first authorization and, on "error",
' wipes the stored token file and GoogleAuth settings; otherwise it fetches user info and switches
' the buttons so sign-out becomes available. Five buttons share OpenFileDialog1, and each puts a
' chosen PDF path into its own text box. UserinfoCall authorizes, reads the userinfo endpoint and
' shows the name and email in Label4.
Partial Public Class Optionen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts missing files rather than stopping at the first one. Each of the fifteen fields is
    ''' looked up in turn, and every failed lookup adds one. Empty fields are not skipped here, so
    ''' their text goes to the lookup like any other.
    ''' </summary>
    Private Sub LinkLabel20_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel20.LinkClicked
        On Error GoTo ErrHandler

        Dim Errors As Long = 0
        If Not GoogleDrive_GETFileFileExists(VET.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(BET.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(MET.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(VITAS.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(NEVOS.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Opal.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Opal_Alu.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Topas_Serie.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Safir_Serie.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(SafirBlue.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Rubin.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Diamant_Titan.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Platin_Serie.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(Platin_Blue.Text) Then Errors += 1
        If Not GoogleDrive_GETFileFileExists(One.Text) Then Errors += 1

        ' When all fifteen are found nothing is shown, so silence means success; for example, two
        ' missing fields give "Es gibt 2 Datei(en)…".
        If Errors > 0 Then
            MsgBox("Es gibt " & Errors & " Datei(en) die nicht gefunden wurde(n).", vbExclamation)
        End If
ExitHere:
        Exit Sub
' A runtime error during any lookup shows its description and ends the check at ExitHere. The remaining
' fields are then not checked and no total is shown.
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHere
    End Sub

    Private Sub LinkLabel2_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        On Error GoTo ErrHandler
        ' An empty VET field returns before any lookup, so no message appears at all.
        If VET.Text = "" Then Exit Sub

        If GoogleDrive_GETFileFileExists(VET.Text) Then
            MsgBox("Die Datei ist gültig und wurde auf Google Drive gefunden!", vbInformation)
        Else
            MsgBox("ACHTUNG: Die Datei wurde nicht auf Google Drive gefunden!", MsgBoxStyle.Exclamation)
        End If

ExitHere:
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' GetAuth_DoFirstGoogleAuthorization signals failure by returning the string "error"; any
    ''' other return value counts as success.
    ''' </summary>
    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim GetAuthCode As String = GetAuth_DoFirstGoogleAuthorization()
        If GetAuthCode = "error" Then
            ' On failure the cached token file under the user's local app data is deleted. The
            ' existence check comes first because Kill raises an error for a file that is not
            ' there.
            If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\token\Google.Apis.Auth.OAuth2.Responses.TokenResponse-user") Then
                Kill(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\token\Google.Apis.Auth.OAuth2.Responses.TokenResponse-user")
            End If

            ' Every stored account and token value in the GoogleAuth section is reset to empty,
            ' with UserLoggedIn set to "false" and UserLoggedOff to "true", so the saved state
            ' reads as signed out.
            SaveSetting("2Print", "GoogleAuth", "User", "")
            SaveSetting("2Print", "GoogleAuth", "UserEmail", "")
            SaveSetting("2Print", "GoogleAuth", "UserPicturePathUrl", "")
            SaveSetting("2Print", "GoogleAuth", "UserLoggedIn", "false")
            SaveSetting("2Print", "GoogleAuth", "UserLoggedOff", "true")
            SaveSetting("2Print", "GoogleAuth", "access_token", "")
            SaveSetting("2Print", "GoogleAuth", "token_type", "")
            SaveSetting("2Print", "GoogleAuth", "expires_in", "")
            SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", "")
            SaveSetting("2Print", "GoogleAuth", "refresh_token", "")
            SaveSetting("2Print", "GoogleAuth", "scope", "")
            SaveSetting("2Print", "GoogleAuth", "id_token", "")
        Else
            ' FnUserinfoCall also reports failure as "error". On that path only a generic message
            ' appears and the buttons stay as they were.
            If FnUserinfoCall() = "error" Then
                MsgBox("Fehler")
            Else
                ' On success, sign-out (Button8) becomes the enabled account action, sign-in is
                ' disabled, and focus moves to Button1.
                Label3.Visible = True
                PictureBox1.Visible = True
                Button1.Select()
                Button8.Enabled = True
                Button7.Enabled = False
            End If
        End If
    End Sub

    Private Sub Button8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        LogoffFromGoogle()

        ' After LogoffFromGoogle, the account display is hidden and the raw user-info text in
        ' TextBox6 is cleared. The manual Username and eMailadresse fields are then enabled again.
        Label4.Text = ""
        PictureBox1.Visible = False
        Label4.Visible = False
        TextBox6.Text = ""
        TextBox6.Visible = False
        Label3.Visible = False
        Username.Enabled = True
        eMailadresse.Enabled = True
    End Sub

    ''' <summary>
    ''' The five picker handlers differ only in their target text box. All of them reuse
    ''' OpenFileDialog1, so each first resets the file name to "*.pdf" and sets its options again.
    ''' </summary>
    Private Sub Button11_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        On Error GoTo ErrHandler
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.pdf"
            .CheckPathExists = True
            .DefaultExt = "pdf"
            .Multiselect = False
            .Title = "Zusätzliches Dokument wählen"
            .ShowDialog()
            ' The dialog result is not read. A cancel leaves FileName at the preset "*.pdf", which
            ' this test rejects, so the text box keeps its previous value.
            If (.FileName = "") Or (IsDBNull(.FileName)) Or (.FileName = ".pdf") Or (.FileName = "*.pdf") Then
            Else
                AdditionalDoc.Text = .FileName
            End If
        End With
ExitHere:
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHere
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        On Error GoTo ErrHandler
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.pdf"
            .CheckPathExists = True
            .DefaultExt = "pdf"
            .Multiselect = False
            .Title = "Zusätzliches Dokument wählen"
            .ShowDialog()
            If (.FileName = "") Or (IsDBNull(.FileName)) Or (.FileName = ".pdf") Or (.FileName = "*.pdf") Then
            Else
                ' Same picker as above, writing the chosen path into SearchStr1GDocID.
                SearchStr1GDocID.Text = .FileName
            End If
        End With
ExitHere:
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHere
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        On Error GoTo ErrHandler
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.pdf"
            .CheckPathExists = True
            .DefaultExt = "pdf"
            .Multiselect = False
            .Title = "Zusätzliches Dokument wählen"
            .ShowDialog()
            If (.FileName = "") Or (IsDBNull(.FileName)) Or (.FileName = ".pdf") Or (.FileName = "*.pdf") Then
            Else
                ' Same picker, writing into SearchStr2GDocID.
                SearchStr2GDocID.Text = .FileName
            End If
        End With
ExitHere:
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHere
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        On Error GoTo ErrHandler
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.pdf"
            .CheckPathExists = True
            .DefaultExt = "pdf"
            .Multiselect = False
            .Title = "Zusätzliches Dokument wählen"
            .ShowDialog()
            If (.FileName = "") Or (IsDBNull(.FileName)) Or (.FileName = ".pdf") Or (.FileName = "*.pdf") Then
            Else
                ' Same picker, writing into SearchStr3GDocID.
                SearchStr3GDocID.Text = .FileName
            End If
        End With
ExitHere:
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHere
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        On Error GoTo ErrHandler
        With OpenFileDialog1
            .CheckFileExists = True
            .FileName = "*.pdf"
            .CheckPathExists = True
            .DefaultExt = "pdf"
            .Multiselect = False
            .Title = "Zusätzliches Dokument wählen"
            .ShowDialog()
            If (.FileName = "") Or (IsDBNull(.FileName)) Or (.FileName = ".pdf") Or (.FileName = "*.pdf") Then
            Else
                ' Same picker, writing into SearchStr4GDocID.
                SearchStr4GDocID.Text = .FileName
            End If
        End With
ExitHere:
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
        Resume ExitHere
    End Sub

    ''' <summary>
    ''' Runs authorization once only to check for "error". It then calls it again and sends that
    ''' second return value as the whole Authorization header, so any non-error return must be a
    ''' complete header value.
    ''' </summary>
    Private Async Sub UserinfoCall()

        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Exit Sub
        End If

        ' The base URL comes from the ApiBaseUrl setting, with the userinfo path appended. It
        ' falls back to Google's public API host when the setting is unset.
        Dim postURL = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/oauth2/v3/userinfo"

        Dim objRequest As Net.HttpWebRequest = Net.WebRequest.Create(postURL)
        objRequest.Method = "GET"
        objRequest.Headers.Add(Net.HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        objRequest.ContentType = "application/x-www-form-urlencoded"
        objRequest.Accept = "Accept=text/html,application/xhtml+xml,application/xml;q=0.9,*/*;q=0.8"

        ' Awaiting keeps the form responsive. A non-success HTTP status makes GetResponseAsync
        ' throw a WebException, and this method has no handler for it.
        Dim response As Net.WebResponse = Await objRequest.GetResponseAsync

        Using sr = New System.IO.StreamReader(response.GetResponseStream())

            Dim userinfo As String = Await sr.ReadToEndAsync()

            ' The raw JSON is shown in TextBox6 before it is parsed, so it stays visible even if
            ' parsing or a key lookup fails.
            TextBox6.Text = userinfo
            ' Every key read below must be present in the response. The Dictionary indexer throws
            ' KeyNotFoundException for a missing key, which ends the method before Label4 is set.
            Dim data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(userinfo)
            Dim sub1 As String = data("sub")
            Dim fullName As String = data("name")
            Dim given_name As String = data("given_name")
            Dim family_name As String = data("family_name")
            Dim profile As String = data("profile")
            Dim picture As String = data("picture")
            Dim email As String = data("email") ' E-Mail-Adresse
            Dim email_verified As String = data("email_verified")
            Dim gender As String = data("gender")
            Dim locale As String = data("locale")
            Dim hd As String = data("hd")

            ' Label4 shows the name and then the email, each followed by a line break.
            Label4.Text = fullName & vbCrLf
            Label4.Text &= email & vbCrLf
            MsgBox("asf")

        End Using
    End Sub
End Class
