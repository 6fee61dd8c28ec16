' Windows form that works with Google services over OAuth 2.0. A first authorization runs through
' the Google client library. Later requests take a bearer header from
' GetAuth_DoGoogleAuthorization, which refreshes the stored token with a direct token request once
' it is within a minute of expiry. Gmail messages and drafts are built by hand as multipart MIME
' text with base64 parts and uploaded raw, while Drive folders, permissions, links and file
' searches are plain HTTP calls. The refresh path reads the client secret from the file that
' GetLoginJsonSourceFile copies into place, and reads the refresh token, expiry and account
' address from the VB settings store. A set of product flags is read from, written to or merged
' into a JSON side file, and most methods use On Error jumps, so failures come back as message
' boxes and "error", Nothing or False results.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Gmail.v1
Imports Google.Apis.Gmail.v1.Data
Imports Google.Apis.Services
Imports Google.Apis.Util.Store
Imports Google.Apis.Http
Imports Google.Apis.Tasks.v1
Imports Google.Apis.Drive.v3
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Sheets.v4
Imports Google.Apis.Oauth2.v2
Imports Google.Apis.Oauth2.v2.Data
Imports System.Text
Imports System.Threading
Imports System.Net.Http
Imports System.Web
Imports System.Drawing

Imports Google.Apis.Upload
Imports Google.Apis

Public Class Test
    Dim IgnoreMailadresses() As String

    ''' <summary>
    ''' Product flags shared by GetFinalAdditionalProductInfoSheets, which sets them from the JSON
    ''' side file, and Set2PrintAdditionalInfoFile, which writes or merges them. Code in this class
    ''' only ever assigns True to them, so once a flag is on it stays on for the life of the form.
    ''' </summary>
    Dim VET As Boolean = False
    Dim BET As Boolean = False
    Dim MET As Boolean = False
    Dim NEVOS As Boolean = False
    Dim VITAS As Boolean = False
    Dim Opal As Boolean = False
    Dim Opal_Alu As Boolean = False
    Dim Topas_Serie As Boolean = False
    Dim Safir_Serie As Boolean = False
    Dim SafirBlue As Boolean = False
    Dim Diamant_Titan As Boolean = False
    Dim Platin_Serie As Boolean = False
    Dim Platin_Blue As Boolean = False
    Dim Rubin As Boolean = False
    Dim One As Boolean = False

    ''' <summary>
    ''' OAuth scopes passed to AuthorizeAsync in GetAuth_DoFirstGoogleAuthorization; the Gmail
    ''' upload and Drive requests below need the access these grant.
    ''' </summary>
    Shared Scopes As String() = {GmailService.Scope.GmailModify,
                                 GmailService.Scope.GmailCompose,
                                 GmailService.Scope.GmailSend,
                                 GmailService.Scope.GmailInsert,
                                 GmailService.Scope.GmailLabels,
                                 GmailService.Scope.MailGoogleCom,
                                 TasksService.Scope.Tasks,
                                 DriveService.Scope.Drive,
                                 CalendarService.Scope.Calendar,
                                 SheetsService.Scope.Drive,
                                 Oauth2Service.Scope.UserinfoEmail,
                                 Oauth2Service.Scope.UserinfoProfile}

    Shared ApplicationName As String = "2Print"


    ''' <summary>
    ''' Lets the user pick the client-secret JSON and copies it, overwriting any earlier copy, to
    ''' the fixed per-user folder that both authorization methods read. Returns True only after the
    ''' copy. Cancel returns False without copying, and any exception, such as a missing target
    ''' folder, shows its description and number and also returns False.
    ''' </summary>
    Public Function GetLoginJsonSourceFile() As Boolean
        On Error GoTo Err_
        Dim FileToken As String = ""

        GetLoginJsonSourceFile = False

        With OpenFileDialog1
            .FileName = "client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"
            .InitialDirectory = 40     'CSIDL_COMMON_APPDATA
            .Multiselect = False
            .Title = "Google Client Secret 2Print Zugang"
            .CheckFileExists = True
            .CheckPathExists = True
            .AddExtension = True
            .DefaultExt = "client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"
            .Filter = "Json-Datei (*.json)|*.json"
            ' Cancel leaves the result False, which GetAuth_DoFirstGoogleAuthorization takes as no
            ' new file.
            If .ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Function   ' Abfrage ob Datei angegeben wurde
            FileToken = .FileName

            'Kopiert Client Secret JSON
            File.Copy(FileToken, Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json", True)

            GetLoginJsonSourceFile = True
        End With

        Exit Function
Err_:
        MsgBox(Err.Description & " " & Err.Number)

        Exit Function
    End Function

    ''' <summary>
    ''' Runs the client library's interactive authorization and returns "&lt;token type&gt;
    ''' &lt;access token&gt;" for an Authorization header, or "error". If the secret file is missing
    ''' it asks for it first. When the user cancels, the file is still missing, so the FileStream
    ''' open below throws and the handler returns "error".
    ''' </summary>
    Public Function GetAuth_DoFirstGoogleAuthorization() As String
        On Error GoTo Err_

        Dim filepath As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"
        Dim credential As UserCredential

        'Check ClientSecretJson exists
        If Not File.Exists(filepath) Then
            If GetLoginJsonSourceFile() = True Then
                If Not File.Exists(filepath) Then
                    MsgBox("Die benötigte Datei für die Authentfizierung der App 2Print konnte nicht gefunden werden.", MsgBoxStyle.Critical)
                    ' Reached only when a file was picked and copied but still is not at filepath.
                    Return "error"
                End If

            End If
        End If

        'open file and do authorization
        Using stream = New FileStream(filepath, FileMode.Open, FileAccess.Read)

            'The file token.json stores the user's access and refresh tokens, and is created
            'automatically when the authorization flow completes for the first time.

            'Securing your access tokens for offline access https://developers.google.com/identity/protocols/OAuth2#5.-refresh-the-access-token,-if-necessary.

            Dim secret As GoogleClientSecrets = GoogleClientSecrets.Load(stream)
            Dim credPath As String

            'Create Folders if not exist
            credPath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
            ' Token folder for FileDataStore; the True passed with it makes the library use this
            ' as a full path instead of placing it under its own application-data folder.
            credPath = Path.Combine(credPath, "AppData\Local\BribeZa\2Print\token")

            ' Blocks on Result until browser consent finishes or a stored token is loaded from
            ' credPath. A failure surfaces as an AggregateException, which the On Error handler
            ' turns into "error".
            credential = GoogleWebAuthorizationBroker.AuthorizeAsync(
                secret.Secrets,
                Scopes,
                "user",
                CancellationToken.None,
                New FileDataStore(credPath, True)).Result
        End Using


        ' Token has fields like Token_type, Access_token, Refresh_Token, Expires_in, Scope

        Return credential.Token.TokenType & " " & credential.Token.AccessToken
        Exit Function
Err_:
        Return "error"

    End Function

    Private Sub Test_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Test handler: fetches one Docs document as JSON with the current token and shows the raw
    ''' reply in TextBox1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim response As String = ""

        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Exit Sub
        End If

        Dim FileNameURLString As String = "https://docs.googleapis.com/v1/documents/YOUR_DOCUMENT_ID"
        Dim wr As HttpWebRequest = WebRequest.Create(FileNameURLString)


        wr.Method = "GET"
        ' This second call to GetAuth_DoGoogleAuthorization normally reads the token from
        ' settings, because a refresh in the first call has already stored a new expiry time that
        ' lies ahead.
        wr.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        wr.ContentType = "application/x-www-form-urlencoded"
        wr.Accept = "Accept=application/json"

        Dim webresponse As WebResponse = wr.GetResponse

        Using sr As New IO.StreamReader(webresponse.GetResponseStream)
            Dim responseStr As String = sr.ReadToEnd


            TextBox1.Text = responseStr


        End Using

    End Sub

    ''' <summary>
    ''' Test handler: sends the text of TextBox1 unchanged as the JSON body of a Docs batchUpdate,
    ''' then replaces the box with the server's reply.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim GOOGLE_WEB_APP_URL As String = "https://docs.googleapis.com/v1/documents/YOUR_DOCUMENT_ID:batchUpdate"
        Dim request As System.Net.WebRequest
        request = System.Net.WebRequest.Create(GOOGLE_WEB_APP_URL)
        Dim posttext As String = TextBox1.Text
        Dim bytePostText As Byte() = System.Text.Encoding.UTF8.GetBytes(posttext)
        request.Method = "POST"
        request.ContentType = "application/json"
        request.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        ' ContentLength must be the UTF-8 byte count, not the character count; for example "ä" is
        ' one character but two bytes.
        request.ContentLength = bytePostText.Length
        Dim stream As System.IO.Stream = request.GetRequestStream
        stream.Write(bytePostText, 0, bytePostText.Length)
        stream.Close()
        Dim WebResponse As System.Net.WebResponse = request.GetResponse
        stream = WebResponse.GetResponseStream
        Dim readStream As New IO.StreamReader(stream)
        Dim ResponseText As String = readStream.ReadToEnd


        TextBox1.Text = ResponseText

        Dim jst As Linq.JObject = Linq.JObject.Parse(ResponseText)

        readStream.Close()
        stream.Close()
        WebResponse.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        MsgBox(My.Application.Info.DirectoryPath.ToString)

    End Sub

    ''' <summary>
    ''' For each PDF name, looks the file up in one Drive folder and stores the result under that
    ''' name in the settings store. The stored value is the found ID, or an empty string when the
    ''' search finds no file. All lookups run one after another on the calling thread.
    ''' </summary>
    Private Sub testnewthread()

        Dim Namen() As String = {"BET_Innentuer.pdf", "VET_Innentuer.pdf", "MET_Innentuer.pdf",
                                "Diamant_Titan.pdf", "Nevos_Haustuer.pdf", "Opal.pdf", "Opal_Alu.pdf",
                                "Platin_Serie.pdf", "PlatinBlue.pdf", "Safir_Serie.pdf", "SafirBlue.pdf",
                                "Topas_Serie.pdf", "Vitas_Haustuer.pdf"}

        For Each filename In Namen
            SaveSetting("2printTesting", "asdfasdf", filename,
                        GoogleDrive_SearchFile(filename, "YOUR_PDF_FOLDER_ID", "application/pdf", False))
        Next

        MsgBox("thread fertig")

    End Sub

    ''' <summary>
    ''' Checks the attachments, builds the MIME text with CreateMimeMessageMultipart and uploads it
    ''' raw to Gmail, either sending it or saving it as a draft. Returns "Fehler" for an empty
    ''' attachment array, the size-limit text, the builder's "ERROR n" code, Nothing when
    ''' authorization fails, or otherwise the server's JSON reply, which is also appended to
    ''' TextBox1.
    ''' </summary>
    Public Function CreateGoogleGmailEmail(SendWithoutPrompt As Boolean, mailto As String, Subject As String, bodytext As String, Attachments() As String, Optional CCto As String = "", Optional BCCto As String = "", Optional ReplyTo As String = "", Optional Keyword As String = "") As String

        Dim Response As String
        Dim Mime_Message As String
        Dim FullRequestUrl As String
        Dim SizeOfAttachmets As Long = 0

        ' The stored account address becomes the user ID in the Gmail request path.
        Dim UserID As String = GetSetting("2Print", "GoogleAuth", "UserEmail", "")
        Dim User As String = GetSetting("2Print", "GoogleAuth", "UserEmail", "")


        'Check MAx 25MB in sum !!!
        'E-Mail Total Message Size Limit: 25 MB
        'E-Mail Attachment Message Size Limit: 33554432 Bytes = 32 MB

        If Attachments.Count = 0 Then

            CreateGoogleGmailEmail = "Fehler"
            Exit Function

        Else

            ' Only files that exist are counted; a missing path adds nothing here but later makes
            ' CreateMimeMessageMultipart return "ERROR 2".
            For Each DistinctAttachment In Attachments
                If File.Exists(DistinctAttachment) Then
                    Dim fi As IO.FileInfo = New IO.FileInfo(DistinctAttachment)
                    Dim Filesize As Long = fi.Length
                    SizeOfAttachmets = SizeOfAttachmets + Filesize
                End If
            Next

            ' The limit is 32 × 1024 × 1024 bytes of raw file data. Base64 in the message adds
            ' about a third, so 30 MB of PDFs becomes roughly 40 MB of MIME text.
            If SizeOfAttachmets > 33554432 Then
                CreateGoogleGmailEmail = "ERROR: Attachments to big: E-Mail Size limit!"
                Exit Function
            End If

        End If


        ' Each IIf passes its optional value through unchanged, whether empty or not.
        Mime_Message = CreateMimeMessageMultipart(SendWithoutPrompt, mailto, Subject, bodytext, Attachments, IIf(CCto = "", "", CCto), IIf(BCCto = "", "", BCCto), IIf(ReplyTo = "", "", ReplyTo), IIf(Keyword = "", "", Keyword))
        ' An "ERROR n" code or Nothing from the builder is returned, not uploaded.
        If Mime_Message Is Nothing OrElse Mime_Message.StartsWith("ERROR") Then Return Mime_Message

        ' Both upload endpoints take the whole RFC 822 message as the body; messages/send delivers
        ' it at once, while drafts only stores it in the account.
        If SendWithoutPrompt = True Then
            FullRequestUrl = "https://www.googleapis.com/upload/gmail/v1/users/" & UserID & "/messages/send"
        Else
            FullRequestUrl = "https://www.googleapis.com/upload/gmail/v1/users/" & UserID & "/drafts"
        End If

        ' On failure the function ends with no value set, so the caller receives Nothing.
        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If


        'Create Blank Draft E-Mail
        Dim wr As WebRequest = WebRequest.Create(FullRequestUrl)

        ' The MIME text is sent as UTF-8 bytes, and ContentLength uses their count.
        Dim requestbytes As Byte() = System.Text.Encoding.UTF8.GetBytes(Mime_Message)
        wr.Method = "POST"
        wr.ContentType = "message/rfc822"
        wr.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        wr.ContentLength = requestbytes.Length
        Dim reqstream As Stream = wr.GetRequestStream
        reqstream.Write(requestbytes, 0, requestbytes.Length)
        reqstream.Close()

        Dim webresponse As WebResponse = wr.GetResponse

        reqstream = webresponse.GetResponseStream
        Dim readStream As New System.IO.StreamReader(reqstream)
        Dim responseStr As String = readStream.ReadToEnd


        TextBox1.Text &= responseStr
        readStream.Close()
        reqstream.Close()
        webresponse.Close()

        Response = responseStr


        CreateGoogleGmailEmail = Response

    End Function

    ''' <summary>
    ''' Builds a multipart/mixed MIME message: top headers, one base64 HTML part for the body, then
    ''' one base64 part per attachment, all separated by BoundaryString. Invalid addresses return
    ''' "ERROR 3" to "ERROR 6" after a warning box, and a missing attachment returns "ERROR 2". Any
    ''' runtime error returns Nothing through the handler. Sender name and subject are written as
    ''' UTF-8 Q encoded-words, while addresses are only checked, not encoded.
    ''' </summary>
    Public Function CreateMimeMessageMultipart(SendWithoutPrompt As Boolean, mailto As String, Subject As String, bodytext As String, Attachments() As String, Optional CCto As String = "", Optional BCCto As String = "", Optional ReplyTo As String = "", Optional Keyword As String = "") As String

        On Error GoTo Err_
        Dim Mime_Message As String
        ' User is the display name and UserEmail the address; both go into the From header.
        Dim User As String = GetSetting("2Print", "GoogleAuth", "User", "")
        Dim UserEmail As String = GetSetting("2Print", "GoogleAuth", "UserEmail", "")
        Dim MimeFrom As String
        Dim MimeSubject As String
        Dim BoundaryString As String

        ' Quoted-printable soft line breaks are removed and spaces become "_", as the Q encoded-word
        ' form requires. Mid from position 10 drops the first nine characters of the encoded text,
        ' the byte-order mark.
        MimeFrom = "=?UTF-8?Q?" & Replace(Mid(Replace(QuotedPrintableEncode(User, "utf-8"), "=" & vbNewLine, ""), 10, 10000), " ", "_") & "?=<" & UserEmail & ">"
        MimeSubject = "=?UTF-8?Q?" & Replace(Mid(Replace(QuotedPrintableEncode(Subject, "utf-8"), "=" & vbNewLine, ""), 10, 10000), " ", "_") & "?="
        ' The boundary is fixed text, plus the current date-time with dots, colons and spaces
        ' removed, plus a whole number from 0 to 999899. The exact digits follow the culture's
        ' date format, and Rnd without Randomize repeats its sequence each run, so most of the
        ' variation comes from the time part.
        BoundaryString = "====cd2Pr5650465468089079" & Replace(Replace(Replace(Now, ".", ""), ":", ""), " ", "") & CInt(Int((999900 * Rnd()))) & "004654887778=="
        Mime_Message = "Content-Type: multipart/mixed; boundary=""" & BoundaryString & """" & vbNewLine
        Mime_Message = Mime_Message & "MIME-Version: 1.0" & vbNewLine

        'Send Without User Promt Check if valid EMail Adress Mandetory
        If SendWithoutPrompt = True Then
            'Check impotred StartMailAdress if Empty
            If ValidateEmail(mailto) Then
                mailto = mailto
            Else
                CreateMimeMessageMultipart = "ERROR 3"
                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'AN:' angegeben!", MsgBoxStyle.Exclamation, "Administrator")
                Exit Function
            End If

            ' With SendWithoutPrompt True the To address must pass ValidateEmail; for a draft any
            ' text, even an empty one, is written as it is.
            Mime_Message = Mime_Message & "to: " & mailto & vbNewLine
        Else

            Mime_Message = Mime_Message & "to: " & mailto & vbNewLine
        End If

        'Check Optionals CC BCC im VBA Caller
        If CCto = "" Then
        Else
            ' CC, BCC and Reply-To are each optional: an empty value skips the header, and a
            ' non-empty value must parse as an address or the build stops with that field's error
            ' code.
            If ValidateEmail(CCto) Then
                Mime_Message = Mime_Message & "cc: " & CCto & vbNewLine
            Else
                CreateMimeMessageMultipart = "ERROR 4"
                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'CC:' angegeben!", MsgBoxStyle.Exclamation, "Administrator")
                Exit Function
            End If
        End If

        If BCCto = "" Then
        Else
            If ValidateEmail(BCCto) Then
                Mime_Message = Mime_Message & "bcc: " & BCCto & vbNewLine
            Else
                CreateMimeMessageMultipart = "ERROR 5"
                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'BCC:' angegeben!", MsgBoxStyle.Exclamation, "Administrator")
                Exit Function
            End If

        End If

        If ReplyTo = "" Then
        Else
            If ValidateEmail(ReplyTo) Then
                Mime_Message = Mime_Message & "Reply-To: " & ReplyTo & vbNewLine
            Else
                CreateMimeMessageMultipart = "ERROR 6"
                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'ReplyTo:' angegeben!", MsgBoxStyle.Exclamation, "Administrator")
                Exit Function
            End If

        End If

        Mime_Message = Mime_Message & "from: " & MimeFrom & vbNewLine
        Mime_Message = Mime_Message & "subject: " & MimeSubject & vbNewLine


        ' With the default empty Keyword, an empty Keywords header is written. The blank line after
        ' it ends the top-level header block, with or without the header.
        If Keyword <> "NO_Keyword" Then Mime_Message = Mime_Message & "Keywords: " & Keyword & vbNewLine
        Mime_Message = Mime_Message & vbNewLine

        'Begin BODY
        Mime_Message = Mime_Message & "--" & BoundaryString & vbNewLine

        ' The body part is declared HTML in UTF-8 and carried as a single unwrapped base64 line.
        Mime_Message = Mime_Message & "Content-Type: text/html; charset=""utf-8""" & vbNewLine
        Mime_Message = Mime_Message & "MIME-Version: 1.0" & vbNewLine
        Mime_Message = Mime_Message & "Content-Transfer-Encoding: base64" & vbNewLine & vbNewLine
        Dim encoded_BodyText As String
        Dim encodedbytes As Byte() = System.Text.Encoding.UTF8.GetBytes(bodytext)
        encoded_BodyText = Convert.ToBase64String(encodedbytes)
        Mime_Message = Mime_Message & encoded_BodyText & vbNewLine & vbNewLine

        'Attachments
        'all Pathnames erzeugung bereits im VBA Caller - 19.10.2019
        Dim VarMultipartAttachment As Object
        Dim VarPathNames, VarFolderNames, VarFilenames As String
        For Each VarMultipartAttachment In Attachments

            Mime_Message = Mime_Message & "--" & BoundaryString & vbNewLine
            VarPathNames = CStr(VarMultipartAttachment)
            ' The filename is the text after the last backslash, so "C:\Angebote\A1.pdf" gives
            ' "A1.pdf". A path with no backslash is kept whole, because InStrRev returns 0 and Mid
            ' then starts at 1.
            VarFilenames = Mid(VarPathNames, InStrRev(VarPathNames, "\", , CompareMethod.Text) + 1, 2048)
            VarFolderNames = Mid(VarPathNames, 1, Len(VarPathNames) - InStrRev(VarPathNames, "\", , CompareMethod.Text) - 1)

            ' Every attachment is declared application/pdf, whatever the real file type.
            If File.Exists(VarPathNames) Then
                Mime_Message = Mime_Message & "Content-Type: application/pdf; charset=""us-ascii""" & vbNewLine
                Mime_Message = Mime_Message & "MIME-Version: 1.0" & vbNewLine
                Mime_Message = Mime_Message & "Content-Transfer-Encoding: base64" & vbNewLine
                Mime_Message = Mime_Message & "Content-Disposition: attachment; filename=""" & Mid(CStr(VarMultipartAttachment), InStrRev(CStr(VarMultipartAttachment), "\", , CompareMethod.Text) + 1, 2048) & """" & vbNewLine & vbNewLine
                ' The whole file is inserted as one base64 line, so the full message is held in
                ' memory at about 4/3 of the files' size.
                Mime_Message = Mime_Message & ConvertFileToBase64(VarPathNames)
                Mime_Message = Mime_Message & vbNewLine & vbNewLine
            Else

                ' Return here drops the message built so far, and the caller gets "ERROR 2" for
                ' the first missing file.
                Return "ERROR 2"

            End If

        Next

        'Ende
        Mime_Message = Mime_Message & "--" & BoundaryString & "--"

        'end multipart mail static file

        CreateMimeMessageMultipart = Mime_Message

        ' A runtime error jumps past this to Err_, which leaves the result Nothing.
        Exit Function
Err_:
        Exit Function

    End Function


    ' ARGUMENTS
    '  FileName - Qualified filename that you want to encode.
    Public Function ConvertFileToBase64(ByVal fileName As String) As String

        ' Reads the whole file into memory and returns one base64 string with no line breaks. A
        ' missing file throws FileNotFoundException to the caller, whose own handler then applies.
        Return Convert.ToBase64String(System.IO.File.ReadAllBytes(fileName))

    End Function

    Public Function ValidateEmail(ByVal strCheck As String) As Boolean
        Try
            Dim m As New System.Net.Mail.MailAddress(strCheck)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Quoted-printable encodes text through a late-bound CDO message object. The text is written
    ''' into the body part's decoded stream in the given charset and read back from its encoded
    ''' stream. This needs late binding and a registered CDO component; with an empty CharSet the
    ''' stream keeps its default.
    ''' </summary>
    Public Function QuotedPrintableEncode(ByVal SourceString, ByVal CharSet) As String
        Dim CDOMessage, Stream
        '' Create CDO.Message object
        CDOMessage = CreateObject("CDO.Message")

        '' Set bodypart encoding
        ''   http://msdn.microsoft.com/en-us/library/ms526327.aspx
        CDOMessage.BodyPart.ContentTransferEncoding = "quoted-printable"

        Stream = CDOMessage.BodyPart.GetDecodedContentStream()

        If Len(CharSet) > 0 Then
            Stream.CharSet = CharSet
        End If

        Stream.WriteText(SourceString)
        Stream.flush()

        ' Reading the encoded stream after the flush is what yields the quoted-printable form.
        ' Lines longer than the quoted-printable limit end in "=" plus a line break, which
        ' CreateMimeMessageMultipart strips.
        Stream = CDOMessage.BodyPart.GetEncodedContentStream()

        QuotedPrintableEncode = Stream.ReadText()
    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        GoogleAddTask("sdfasdfasdfadf", "asdfasdfasdf", "2019-04-12")

    End Sub

    ''' <summary>
    ''' Returns "&lt;token_type&gt; &lt;access_token&gt;" for the Authorization header, refreshing
    ''' first when IsExpired reports the stored token within a minute of expiry. The refresh posts
    ''' client ID, client secret and the stored refresh token to the token endpoint, then stores the
    ''' new token, type, lifetime, computed expiry, scope and ID token in settings. The stored
    ''' refresh token itself is not rewritten. Any failure returns "error".
    ''' </summary>
    Public Function GetAuth_DoGoogleAuthorization() As String

        On Error GoTo Err_

        Dim filepath As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"

        If IsExpired() = True Then   'TOKEN DO Renew Refresh_Token

            ' Client ID and secret come from the "installed" section of the file that
            ' GetLoginJsonSourceFile copies into place.
            Dim ClientSecretJsonfill As String = My.Computer.FileSystem.ReadAllText(filepath)

            Dim ClientSecretjson As JObject = JObject.Parse(ClientSecretJsonfill)


            Dim refreshclientid As String = ClientSecretjson("installed")("client_id")
            Dim refreshclientsecret As String = ClientSecretjson("installed")("client_secret")
            Dim refreshRefreshToken As String = GetSetting("2Print", "GoogleAuth", "refresh_token", "")

            Dim request As WebRequest = WebRequest.Create("https://www.googleapis.com/oauth2/v4/token")

            Dim postdata As String = "client_id=" & refreshclientid & "&client_secret=" & refreshclientsecret & "&refresh_token=" & refreshRefreshToken & "&grant_type=refresh_token"
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postdata)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.ContentLength = byteArray.Length
            Dim dataStream As Stream = request.GetRequestStream
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            Dim response As WebResponse = request.GetResponse
            dataStream = response.GetResponseStream
            Dim reader As New StreamReader(dataStream)
            Dim responseFromServer As String = reader.ReadToEnd
            Dim jst As Linq.JObject = Linq.JObject.Parse(responseFromServer)

            Dim accessToken As String = jst("access_token")
            Dim jexpires_in As String = jst("expires_in")
            Dim scope As String = jst("scope")
            Dim token_type As String = jst("token_type")
            Dim id_token As String = jst("id_token")

            SaveSetting("2Print", "GoogleAuth", "access_token", accessToken)
            SaveSetting("2Print", "GoogleAuth", "token_type", token_type)
            SaveSetting("2Print", "GoogleAuth", "expires_in", jexpires_in)
            ' The expiry is stored as an absolute time. A refresh at 10:00:00 with expires_in 3599
            ' stores 10:59:59, and IsExpired then reports expiry from 10:58:59 on. The value is
            ' saved as text in the current culture's format and read back with CDate.
            SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", AddSeconds(Now, jexpires_in))
            SaveSetting("2Print", "GoogleAuth", "scope", scope)
            SaveSetting("2Print", "GoogleAuth", "id_token", id_token)
            reader.Close()
            dataStream.Close()
            response.Close()

            Return token_type & " " & accessToken
        Else
            ' Reached when the token is not expired or when no readable expiry is stored, since
            ' IsExpired returns False in both cases. The stored pair is returned as it is, which
            ' is a lone space when neither value is stored.
            Dim token_type As String = GetSetting("2Print", "GoogleAuth", "token_type", "")
            Dim access_token As String = GetSetting("2Print", "GoogleAuth", "access_token", "")
            Return token_type & " " & access_token   'Return actual valid
        End If

        Exit Function
Err_:
        Return "error"

    End Function


    'Function Check TOKEN Validation
    Public Function IsExpired() As Boolean
        ' True when now plus 60 seconds is later than the stored expiry, so a token is renewed a
        ' minute early. A missing or unparsable expiry makes CDate throw, and the handler returns
        ' False.
        On Error GoTo Err_
        Return Date.Compare(AddSeconds(Now, 60), CDate(GetSetting("2Print", "GoogleAuth", "expires_in_datetime", ""))) > 0
        Exit Function
Err_:
        Return False


    End Function

    ''' <summary>
    ''' Adds whole seconds with DateAdd; the Long parameter lets a numeric string such as expires_in
    ''' convert at the call.
    ''' </summary>
    Public Function AddSeconds(EndpointDate As DateTime, TimeInSeconds As Long) As Date

        Return DateAdd(DateInterval.Second, TimeInSeconds, EndpointDate)

    End Function

    ''' <summary>
    ''' Test handler: sets one product flag to true in a fixed JSON file and rewrites the file. The
    ''' file is deleted first and then opened for appending, so the new text does not land after the
    ''' old.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim ClientSecretJsonfill As String = My.Computer.FileSystem.ReadAllText("C:\Temp\juhuuuuuuuuuuuuuu.json")

        Dim ClientSecretjson As JObject = JObject.Parse(ClientSecretJsonfill)

        Dim jproducts As JObject

        jproducts = ClientSecretjson.Item("JOSKO_Products")
        jproducts.Item("VET") = True

        Kill("C:\Temp\juhuuuuuuuuuuuuuu.json")

        Dim writer As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter("C:\Temp\juhuuuuuuuuuuuuuu.json", True)
        writer.Write(ClientSecretjson.ToString)
        writer.Close()

    End Sub

    ''' <summary>
    ''' Reads the product flags from the JSON side file into the fields, setting a field only when
    ''' its value's text is "true" in any letter case. A false value leaves an earlier True in
    ''' place, and a missing file returns True with no change. A missing products section or key
    ''' makes ToString fail on Nothing, so the handler shows the error and returns False, keeping
    ''' any flags set before that point.
    ''' </summary>
    Public Function GetFinalAdditionalProductInfoSheets(JsonFile2PrintAddInfo As String) As Boolean
        On Error GoTo Err_
        Dim fPath As String = JsonFile2PrintAddInfo
        If File.Exists(fPath) Then

            Dim JsonString As String = My.Computer.FileSystem.ReadAllText(fPath)
            Dim Jsonparse As JObject = JObject.Parse(JsonString)
            Dim jToken As JToken = Jsonparse.Item("JOSKO_Products")

            If jToken.Item("VET").ToString.ToLower = "true" Then VET = True
            If jToken.Item("BET").ToString.ToLower = "true" Then BET = True
            If jToken.Item("MET").ToString.ToLower = "true" Then MET = True
            If jToken.Item("NEVOS").ToString.ToLower = "true" Then NEVOS = True
            If jToken.Item("VITAS").ToString.ToLower = "true" Then VITAS = True
            If jToken.Item("Opal").ToString.ToLower = "true" Then Opal = True
            If jToken.Item("Opal_Alu").ToString.ToLower = "true" Then Opal_Alu = True
            If jToken.Item("Topas_Serie").ToString.ToLower = "true" Then Topas_Serie = True
            If jToken.Item("Safir_Serie").ToString.ToLower = "true" Then Safir_Serie = True
            If jToken.Item("SafirBlue").ToString.ToLower = "true" Then SafirBlue = True
            If jToken.Item("Platin_Serie").ToString.ToLower = "true" Then Platin_Serie = True
            If jToken.Item("Platin_Blue").ToString.ToLower = "true" Then Platin_Blue = True
            If jToken.Item("Diamant_Titan").ToString.ToLower = "true" Then Diamant_Titan = True
            If jToken.Item("Rubin").ToString.ToLower = "true" Then Rubin = True
            If jToken.Item("One").ToString.ToLower = "true" Then One = True

        Else


        End If

        Return True

        Exit Function
Err_:
        GetFinalAdditionalProductInfoSheets = False
        MsgBox(Err.Description & "; " & Err.Number)
        Exit Function

    End Function


    ''' <summary>
    ''' Creates a Drive folder by posting its metadata and returns the new ID, or Nothing after any
    ''' error, which is not reported. Name and Parents go into the JSON text unescaped, and with the
    ''' default empty Parents the parents list holds one empty string.
    ''' </summary>
    Public Function GoogleDrive_CreateFolder(Name As String, Optional Parents As String = "") As String
        On Error GoTo Err_


        Dim request As WebRequest = WebRequest.Create("https://www.googleapis.com/drive/v3/files")
        Dim postdata As String = "{""name"":""" & Name & """,""mimeType"":""application/vnd.google-apps.folder"",""parents"":[""" & Parents & """]}"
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
        reader.Close()
        dataStream.Close()
        response.Close()

        Return jst("id")

        Exit Function
Err_:

        Exit Function

    End Function

    ''' <summary>
    ''' Adds the file to another folder with a PATCH request that has an empty body and the folder
    ''' ID in the addParents query. Returns the file ID from the reply, or shows the error and
    ''' returns Nothing.
    ''' </summary>
    Public Function GoogleDrive_FileAddParents(GoogleDriveFileID As String, AddtoParents As String) As String

        On Error GoTo Err_

        Dim request As WebRequest = WebRequest.Create("https://www.googleapis.com/drive/v3/files/" & GoogleDriveFileID & "?addParents=" & AddtoParents)
        Dim postdata As String = ""
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postdata)
        request.Method = "PATCH"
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
        reader.Close()
        dataStream.Close()
        response.Close()

        Return jst("id")

        Exit Function
Err_:
        MsgBox(Err.Description)

        Exit Function

    End Function

    ''' <summary>
    ''' Grants read access to anyone with the link, without making the item findable by search,
    ''' optionally until expirationTime. That value is an RFC 3339 date-time text, as in the
    ''' btnStartProcess handler. Returns the reply's "kind" value as a success marker, or Nothing
    ''' after an error.
    ''' </summary>
    Public Function GoogleDrive_FolderAddPermisson(FileOrFolder As String, Optional expirationTime As String = "") As String

        On Error GoTo Err_

        Dim request As WebRequest = WebRequest.Create("https://www.googleapis.com/drive/v3/files/" & FileOrFolder & "/permissions")
        Dim postdata As String = ""
        If expirationTime = "" Then
            postdata = "{""role"":""reader"",""type"":""anyone"",""allowFileDiscovery"":false}"
        Else
            postdata = "{""role"":""reader"",""type"":""anyone"",""allowFileDiscovery"":false,""expirationTime"":""" & expirationTime & """}"
        End If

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
        reader.Close()
        dataStream.Close()
        response.Close()

        Return jst("kind")

        Exit Function
Err_:


        Exit Function

    End Function

    ''' <summary>
    ''' Test flow: create a folder under a fixed parent, share it by link with an expiry, get its
    ''' web link, upload one PDF into it, then show and copy the link. The order matters because
    ''' each later call needs NewFolderID. Task.Run with GetResult blocks the UI thread until the
    ''' upload ends, and running on the thread pool keeps the await from needing that blocked UI
    ''' context.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles btnStartProcess.Click

        Dim NewFolderID As String = GoogleDrive_CreateFolder("Nachname Vorname, 4291 - Angebot 15.11.2018 - 15:00:43", "YOUR_PARENT_FOLDER_ID")
        Dim Response As String = GoogleDrive_FolderAddPermisson(NewFolderID, "2018-11-19T16:46:00+01:00")
        Dim Zwischenstring As String = GoogleDrive_GETFileWebViewLink(NewFolderID)


        Task.Run(Async Function()
                     Await UploadFileAsync("c:\temp\TestAngebot2.pdf", "TestAngebot2.pdf", NewFolderID, "Tesddateia sdlfajsldfkja ösldjföaslkdj föalsdf")
                 End Function).GetAwaiter().GetResult()

        TextBox1.Text = Zwischenstring
        Clipboard.SetText(Zwischenstring)
        MsgBox("fertig")

    End Sub

    ''' <summary>
    ''' Returns the browser link of a file or folder, asking Drive only for the webViewLink field.
    ''' On an authorization failure or any other error it shows a message and returns Nothing.
    ''' </summary>
    Private Function GoogleDrive_GETFileWebViewLink(FileFolderStr As String) As String
        On Error GoTo Err_

        Dim responsestring As String = ""

        'get current AuthToken
        Dim Openverfahren As String = GetAuth_DoGoogleAuthorization()

        If Openverfahren = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If

        'File is there dispaly Weblink
        Dim FileNameURLString As String = "https://www.googleapis.com/drive/v3/files/" & FileFolderStr & "?fields=webViewLink"
        Dim wr As HttpWebRequest = WebRequest.Create(FileNameURLString)

        wr.Method = "GET"
        wr.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        wr.ContentType = "application/x-www-form-urlencoded"
        wr.Accept = "Accept=application/json"

        Dim webresponse As WebResponse = wr.GetResponse

        Using sr As New IO.StreamReader(webresponse.GetResponseStream)
            Dim responseStr As String = sr.ReadToEnd

            ' Deserializing into a string dictionary works here because the reply holds only that
            ' single string field.
            Dim values = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(responseStr)
            responsestring = values.Item("webViewLink")
        End Using

        Return responsestring

        Exit Function
Err_:
        MsgBox(Err.Description)

    End Function

    Private Sub Button6_Click_1(sender As Object, e As EventArgs) Handles Button6.Click
        MsgBox(Date.Today)

    End Sub

    ''' <summary>
    ''' True when Drive returns metadata with a non-empty id. A 404 arrives as a WebException, which
    ''' On Error reports as error number 5 with "(404)" in the description; that case returns False
    ''' silently. Other errors show a message and also return False.
    ''' </summary>
    Private Function GoogleDrive_GETFileFileExists(FileFolderStr As String) As Boolean

        On Error GoTo Err_

        Dim responsestring As String = ""

        'get current AuthToken
        Dim Openverfahren As String = GetAuth_DoGoogleAuthorization()

        If Openverfahren = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If

        'File is there dispaly Weblink
        Dim FileNameURLString As String = "https://www.googleapis.com/drive/v3/files/" & FileFolderStr
        Dim wr As HttpWebRequest = WebRequest.Create(FileNameURLString)

        wr.Method = "GET"
        wr.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        wr.ContentType = "application/x-www-form-urlencoded"
        wr.Accept = "Accept=application/json"

        Dim webresponse As WebResponse = wr.GetResponse

        Using sr As New IO.StreamReader(webresponse.GetResponseStream)
            Dim responseStr As String = sr.ReadToEnd

            Dim values = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(responseStr)
            responsestring = values.Item("id")
        End Using

        ' An empty id falls through to Exit Function, which returns False.
        If responsestring <> "" Then Return True

        Exit Function
Err_:
        'Catch err If File not found Error 5
        If Err.Number = 5 And InStr(Err.Description, "(404)", CompareMethod.Text) > 0 Then Return False

        MsgBox(Err.Number & "; " & Err.Description)

    End Function

    ''' <summary>
    ''' Writes document data and product flags to a JSON side file. A new file is written line by
    ''' line with every flag. For an existing file, only flags that are True in the fields are
    ''' switched on, so flags already true in the file stay true. Returns True, or shows the error
    ''' and returns False.
    ''' </summary>
    Private Function Set2PrintAdditionalInfoFile(forDocument As String, recipient As String, JsonFilePath As String) As Boolean

        On Error GoTo Err_
        'Create JsonFile
        If Not File.Exists(JsonFilePath) Then


            ' Backslashes are doubled so the hand-written JSON reads back as the same path;
            ' "C:\a\b.pdf" becomes "C:\\a\\b.pdf".
            forDocument = Replace(forDocument, "\", "\\", , , CompareMethod.Text)

            ' Opened for appending, but the file does not exist at this point, so the output is
            ' the whole file.
            Dim writer As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(JsonFilePath, True)

            writer.WriteLine("{")
            writer.WriteLine("""2Print"":""AdditionalInformation"",")
            writer.WriteLine("""forDocument"": """ & forDocument & """,")
            writer.WriteLine("""recipient"": """ & recipient & """,")
            'JOSKO
            writer.WriteLine("""JOSKO_Products"":{")
            writer.WriteLine("""VET"":" & VET.ToString.ToLower & ",")
            writer.WriteLine("""BET"":" & BET.ToString.ToLower & ",")
            writer.WriteLine("""MET"":" & MET.ToString.ToLower & ",")
            writer.WriteLine("""VITAS"":" & VITAS.ToString.ToLower & ",")
            writer.WriteLine("""NEVOS"":" & NEVOS.ToString.ToLower & ",")
            writer.WriteLine("""Opal"":" & Opal.ToString.ToLower & ",")
            writer.WriteLine("""Opal_Alu"":" & Opal_Alu.ToString.ToLower & ",")
            writer.WriteLine("""Topas_Serie"":" & Topas_Serie.ToString.ToLower & ",")
            writer.WriteLine("""Safir_Serie"":" & Safir_Serie.ToString.ToLower & ",")
            writer.WriteLine("""SafirBlue"":" & SafirBlue.ToString.ToLower & ",")
            writer.WriteLine("""Platin_Serie"":" & Platin_Serie.ToString.ToLower & ",")
            writer.WriteLine("""Platin_Blue"":" & Platin_Blue.ToString.ToLower & ",")
            writer.WriteLine("""Diamant_Titan"":" & Diamant_Titan.ToString.ToLower & ",")
            writer.WriteLine("""Rubin"":" & Rubin.ToString.ToLower & ",")
            ' The last flag has no trailing comma, as JSON requires.
            writer.WriteLine("""One"":" & One.ToString.ToLower & "")
            writer.WriteLine("}")
            writer.WriteLine("}")
            writer.Close()
            'kill replace and create new file
        Else
            'Json Read AdditionalInforFile

            Dim ClientSecretJsonfill As String = My.Computer.FileSystem.ReadAllText(JsonFilePath)

            Dim ClientSecretjson As JObject = JObject.Parse(ClientSecretJsonfill)


            Dim jproducts As JObject

            jproducts = ClientSecretjson.Item("JOSKO_Products")

            ' IIf evaluates both branches, so the existing token is read even when True is
            ' written. A flag that is False in the field keeps whatever the file had.
            jproducts.Item("VET") = IIf(VET = True, Linq.JToken.FromObject(True), jproducts.Item("VET"))
            jproducts.Item("BET") = IIf(BET = True, Linq.JToken.FromObject(True), jproducts.Item("BET"))
            jproducts.Item("MET") = IIf(MET = True, Linq.JToken.FromObject(True), jproducts.Item("MET"))
            jproducts.Item("NEVOS") = IIf(NEVOS = True, Linq.JToken.FromObject(True), jproducts.Item("NEVOS"))
            jproducts.Item("VITAS") = IIf(VITAS = True, Linq.JToken.FromObject(True), jproducts.Item("VITAS"))
            jproducts.Item("Opal") = IIf(Opal = True, Linq.JToken.FromObject(True), jproducts.Item("Opal"))
            jproducts.Item("Opal_Alu") = IIf(Opal_Alu = True, Linq.JToken.FromObject(True), jproducts.Item("Opal_Alu"))
            jproducts.Item("Topas_Serie") = IIf(Topas_Serie = True, Linq.JToken.FromObject(True), jproducts.Item("Topas_Serie"))
            jproducts.Item("Safir_Serie") = IIf(Safir_Serie = True, Linq.JToken.FromObject(True), jproducts.Item("Safir_Serie"))
            jproducts.Item("SafirBlue") = IIf(SafirBlue = True, Linq.JToken.FromObject(True), jproducts.Item("SafirBlue"))
            jproducts.Item("Platin_Serie") = IIf(Platin_Serie = True, Linq.JToken.FromObject(True), jproducts.Item("Platin_Serie"))
            jproducts.Item("Platin_Blue") = IIf(Platin_Blue = True, Linq.JToken.FromObject(True), jproducts.Item("Platin_Blue"))
            jproducts.Item("Diamant_Titan") = IIf(Diamant_Titan = True, Linq.JToken.FromObject(True), jproducts.Item("Diamant_Titan"))
            jproducts.Item("Rubin") = IIf(Rubin = True, Linq.JToken.FromObject(True), jproducts.Item("Rubin"))
            jproducts.Item("One") = IIf(One = True, Linq.JToken.FromObject(True), jproducts.Item("One"))

            ' Deleting the file before opening it in append mode makes the rewrite replace the old
            ' content.
            Kill(JsonFilePath)

            Dim writer As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(JsonFilePath, True)
            writer.Write(ClientSecretjson.ToString)
            writer.Close()

        End If

        Return True

        Exit Function
Err_:
        MsgBox(Err.Number & "; " & Err.Description)
        Set2PrintAdditionalInfoFile = False
        Exit Function
    End Function

    ''' <summary>
    ''' Searches one Drive folder for a file with an exact name and MIME type and returns its ID, or
    ''' an empty string when none match. Backslashes and single quotes in folder ID and name are
    ''' escaped for the Drive query syntax, and trashed is appended as the Boolean's text. Errors
    ''' show a message and return Nothing.
    ''' </summary>
    Private Function GoogleDrive_SearchFile(Filename As String, parents As String, MimeType As String, trashed As Boolean) As String

        On Error GoTo Err_

        Dim responsestring As String = ""

        'get current AuthToken
        Dim Openverfahren As String = GetAuth_DoGoogleAuthorization()

        If Openverfahren = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If
        'Search file
        Dim querystring As String = "corpus=user" & "&q='" & Replace(Replace(parents, "\", "\\"), "'", "\'") & "' in parents and name='" & Replace(Replace(Filename, "\", "\\"), "'", "\'") & "' and mimeType='" & MimeType & "' and trashed = " & trashed
        Dim FileNameURLString As String = "https://www.googleapis.com/drive/v3/files?" & querystring
        Dim wr As HttpWebRequest = WebRequest.Create(FileNameURLString)

        wr.Method = "GET"
        wr.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        wr.ContentType = "application/x-www-form-urlencoded"
        wr.Accept = "Accept=application/json"

        Dim webresponse As WebResponse = wr.GetResponse

        Using sr As New IO.StreamReader(webresponse.GetResponseStream)
            Dim responseStr As String = sr.ReadToEnd

            Dim jfirst As JObject = Linq.JObject.Parse(responseStr)
            Dim fileswindow As JToken = jfirst.Item("files")
            ' Each match overwrites responsestring, so the result is the last entry in the first
            ' page of results.
            For Each datatable In fileswindow
                responsestring = datatable.Item("id")
            Next
        End Using

        Return responsestring

        Exit Function
Err_:
        MsgBox(Err.Description)
        Exit Function
    End Function


End Class
