' Builds MIME e-mail messages from an HTML body, recipients and optional files, and uploads them
' to the Gmail API to be sent at once or saved as drafts. CreateGoogleGmailEmail is the entry
' point. It picks the builder without attachments, or sums the sizes of the attachment files and
' uses the multipart builder. It then posts the text as message/rfc822 with the header value from
' GetAuth_DoGoogleAuthorization. Sender name, sender address and API base URL come from registry
' settings via GetSetting. Builders report failures as strings starting with "ERROR", which the
' caller returns instead of posting. A ribbon button shows what GetSubjet returns for the whole
' text of the active Word document.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop
Imports Google.Apis.Gmail.v1
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Web.Mail
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json.Linq


Partial Public Class Ribbon2
    Inherits RibbonBase

    ''' <summary>
    ''' Reads the full text of the active Word document by selecting it from position 0 to its
    ''' character count, then shows the result of GetSubjet for that text in a message box.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As RibbonControlEventArgs) Handles Button1.Click
        Dim DateTo As Date
        Dim Temp As String = vbNullString
        Dim SelTextGesamt As String = vbNullString
        Dim Betreff As String = "Angebot DALVAVAN Fenster/Haustüren/Innentüren"
        Dim Zurichstelle As String = ""
        Dim Zurichstelle2 As String = ""
        Dim Zurichstelle3 As String = ""
        Dim Zurichstelle4 As String = ""
        Dim Zurichstelle5 As String = ""
        Dim Zurichstelle6 As String = ""
        Dim Zurichstelle7 As String = ""
        Dim PDFAusgabe1 As New PDFAusgabe
        ' GetObject with no path attaches to a Word instance that is already running. If none is
        ' running it raises an error, and nothing in this handler catches it.
        Dim App As Application = GetObject(, "Word.Application")
        Dim Doc As String = App.ActiveDocument.Name
        Dim OutputpathPDF As String = Outputpath & "\" & Doc & ".pdf"
        Dim OutputpathBG As String = Outputpath & "\" & Doc & "BG.pdf"
        Dim NewFileName As String = ""

        App.Selection.Start = 0
        App.Selection.End = App.ActiveDocument.Characters.Count
        SelTextGesamt = App.Selection.Text.ToString

        MsgBox(GetSubjet(SelTextGesamt))

    End Sub

    Public Sub asdfasdfasdfasdfasdfasdf()

        Dim EMailData As String = ""

        Try

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole file into memory before encoding, so the result is about 4/3 of the file
    ''' size (3 bytes become 4 characters). A missing file throws, which is why callers test
    ''' File.Exists first.
    ''' </summary>
    Function ConvertFileToBase64(ByVal fileName As String) As String
        Return Convert.ToBase64String(File.ReadAllBytes(fileName))
    End Function
    ''' <summary>
    ''' Any exception from the MailAddress constructor counts as invalid. Empty text and text it
    ''' cannot parse as one address both give False, and the created object is only used for this
    ''' check.
    ''' </summary>
    Function ValidateEmail(ByVal strCheck As String) As Boolean
        Try
            Dim Test As New System.Net.Mail.MailAddress(strCheck)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Works through late-bound COM on a CDO.Message. Plain text goes into the decoded content
    ''' stream in the given charset, and the quoted-printable form is read back from the encoded
    ''' stream of the same body part. Both parameters are untyped, so every call on them is resolved
    ''' at run time.
    ''' </summary>
    Function QuotedPrintableEncode(ByVal SourceString, ByVal CharSet) As String
        Dim lowObjMsg
        Dim lowOutputStream
        lowObjMsg = CreateObject("CDO.Message")
        lowObjMsg.BodyPart.ContentTransferEncoding = "quoted-printable"
        lowOutputStream = lowObjMsg.BodyPart.GetDecodedContentStream
        ' An empty charset leaves the stream at its default charset.
        If Len(CharSet) > 0 Then lowOutputStream.CharSet = CharSet
        lowOutputStream.WriteText(SourceString)
        ' Flushing first lets the written text reach the body part before the encoded stream is
        ' opened; without it the read could miss data.
        lowOutputStream.flush
        lowOutputStream = lowObjMsg.BodyPart.GetEncodedContentStream
        QuotedPrintableEncode = lowOutputStream.ReadText
    End Function
    Function GetContactData(SelText) As String
        On Error GoTo Err1
        Dim pos1 As Long
        Dim Split As String = ""
        Dim SplitLen2 As String = ""
        pos1 = InStr(SelText, "Angebot-Nr.:", CompareMethod.Text)
        ' When the marker is absent, pos1 is 0 and Mid gets a length of -1, which raises an error
        ' that Err1 turns into an empty result.
        Split = Trim(Mid(SelText, 1, pos1 - 1))
        SplitLen2 = InStr(Split, "Mobil:", CompareMethod.Text) + 3
        Return ""
Exit1:
        Exit Function
Err1:
        GetContactData = ""
        Resume Exit1
    End Function
    ''' <summary>
    ''' Returns the server's response text on success, an "ERROR..." string from the size check or a
    ''' builder, or Nothing after a failed authorization or a runtime error. The no-attachment
    ''' branch ends with its own Return, so the attachment code below runs only when the array has
    ''' items.
    ''' </summary>
    Function CreateGoogleGmailEmail(SendWithoutPrompt As Boolean, mailto As String, Subject As String, bodytext As String, Attachments As String(), Optional CCto As String = "", Optional BCCto As String = "", Optional ReplyTo As String = "", Optional Keyword As String = "") As String

        On Error GoTo Err1


        Dim Mimetext As String
        Dim AttachmentsMimetext As String
        Dim sendtype As String
        Dim attachment As String
        Dim Data As String
        Dim Auth As String
        Dim AttachmentsLength As Long = 0


        ' The stored user address is placed in the request path as the Gmail user id.
        Auth = GetSetting("2Print", "GoogleAuth", "UserEmail", "")

        Dim Sender As String = GetSetting("2Print", "GoogleAuth", "UserEmail", "")

        ' An empty array takes the simpler builder. A Nothing array makes Count raise an error,
        ' which is handled at Err1.
        If Attachments.Count = 0 Then

            Mimetext = CreateMimeMessageMultipartNoAttachment(SendWithoutPrompt, mailto, Subject, bodytext, IIf(CCto = "", "", CCto), IIf(BCCto = "", "", BCCto), IIf(ReplyTo = "", "", ReplyTo), IIf(Keyword = "", "", Keyword))
            ' An "ERROR n" code from the builder is returned, not posted.
            If Mimetext.StartsWith("ERROR") Then Return Mimetext

            If SendWithoutPrompt Then

                sendtype = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/upload/gmail/v1/users/" & Auth & "/messages/send"

            Else

                sendtype = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/upload/gmail/v1/users/" & Auth & "/drafts"

            End If

            ' GetAuth_DoGoogleAuthorization is called here to test for "error" and again for the
            ' header, so it runs twice per request. On "error" the function exits and returns
            ' Nothing.
            If GetAuth_DoGoogleAuthorization() = "error" Then
                MsgBox("Fehler exit")
                Exit Function
            End If

            Dim Request As System.Net.WebRequest
            Request = System.Net.WebRequest.Create(sendtype)
            Dim postStr1 As String = Mimetext
            ' ContentLength must be the UTF-8 byte count, not the string length; "ü" is one
            ' character but two bytes.
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(postStr1)

            Request.Method = "POST"
            Request.ContentType = "message/rfc822"
            ' The returned value is used as the whole Authorization header, so it must already
            ' contain the scheme as well as the token.
            Request.Headers.Add(Net.HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
            Request.ContentLength = byteArray.Length
            Dim dataStream1 As Stream = Request.GetRequestStream()
            dataStream1.Write(byteArray, 0, byteArray.Length)
            dataStream1.Close()
            ' GetResponse throws a WebException for an error status, which jumps to Err1.
            Dim response As System.Net.WebResponse = Request.GetResponse()
            dataStream1 = response.GetResponseStream()
            Dim reader As StreamReader = New StreamReader(dataStream1)
            Dim responseFromServer As String = reader.ReadToEnd()

            reader.Close()
            dataStream1.Close()
            response.Close()

            Return responseFromServer

        End If

        ' Only files that exist add to the total. Missing ones count as 0 here and are rejected
        ' later by the builder with "ERROR 2".
        For Each attachment In Attachments
            If File.Exists(attachment) Then
                Dim fi As FileInfo = New FileInfo(attachment)
                Dim fileSize As Long
                fileSize = fi.Length
                AttachmentsLength += fileSize
            End If
        Next

        ' 33554432 bytes is 32 × 1024 × 1024. The limit applies to raw file sizes before Base64,
        ' so 30 MiB of files passes the check but grows to about 40 MiB in the message.
        If AttachmentsLength > 33554432 Then
            Return "ERROR: Attachments to big: E-Mail Size limit!"
        End If

        Mimetext = CreateMimeMessageMultipart(SendWithoutPrompt, mailto, Subject, bodytext, Attachments, IIf(CCto = "", "", CCto), IIf(BCCto = "", "", BCCto), IIf(ReplyTo = "", "", ReplyTo), IIf(Keyword = "", "", Keyword))
        If Mimetext.StartsWith("ERROR") Then Return Mimetext

        If SendWithoutPrompt Then

            sendtype = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/upload/gmail/v1/users/" & Auth & "/messages/send"

        Else

            sendtype = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/upload/gmail/v1/users/" & Auth & "/drafts"

        End If


        ' Same authorization check and upload as the branch without attachments, here with the
        ' multipart text.
        If GetAuth_DoGoogleAuthorization() = "error" Then
            MsgBox("Fehler exit")
            Exit Function
        End If

        Dim Request2 As System.Net.WebRequest
        Request2 = System.Net.WebRequest.Create(sendtype)
        Dim postStr2 As String = Mimetext
        Dim byteArray2() As Byte = Encoding.UTF8.GetBytes(postStr2)

        Request2.Method = "POST"
        Request2.ContentType = "message/rfc822"
        Request2.Headers.Add(Net.HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        Request2.ContentLength = byteArray2.Length
        Dim dataStream2 As Stream = Request2.GetRequestStream()
        dataStream2.Write(byteArray2, 0, byteArray2.Length)
        dataStream2.Close()
        Dim response2 As System.Net.WebResponse = Request2.GetResponse()
        dataStream2 = response2.GetResponseStream()
        Dim reader2 As StreamReader = New StreamReader(dataStream2)
        Dim responseFromServer2 As String = reader2.ReadToEnd()

        reader2.Close()
        dataStream2.Close()
        response2.Close()

        Return responseFromServer2

Exit1:
        Exit Function
Err1:
        ' The error is shown to the user, and the function returns Nothing. An error status leaves
        ' its response open; it is closed here.
        TryCast(Err.GetException(), Net.WebException)?.Response?.Close()
        MsgBox(Err.Number & "; " & Err.Description)
        Resume Exit1

    End Function
    ''' <summary>
    ''' Builds a multipart/mixed message with LF line endings: top-level headers, one Base64 HTML
    ''' part, then one Base64 part for each attachment. Result codes: "ERROR 3" to "ERROR 6" for an
    ''' invalid To, CC, BCC or Reply-To, "ERROR 2" for a missing file, "ERROR 0" for any runtime
    ''' error.
    ''' </summary>
    Function CreateMimeMessageMultipart(SendWithoutPrompt As Boolean, mailto As String, Subject As String, bodytext As String, Attachments As String(), Optional CCto As String = "", Optional BCCto As String = "", Optional ReplyTo As String = "", Optional Keyword As String = "") As String
        On Error GoTo Err1

        ' An empty subject is replaced by a German hint that points to the registry setting for
        ' the subject pattern.
        If Subject = "" Then Subject = "Kein Betreff gefunden (bitte Regex Betreff überprüfen) Windows Registry: 2Print/PDF/RegExt_Betreff - Funktion CreateMimeMessageMultipart"
        Dim body As String
        Dim boundary As String
        Dim mimetext As String
        Dim Subject1 As String
        Dim attachment As Object
        Dim Attachments1 As String
        Dim emailwithExtension As String
        Dim fromUser As String = GetSetting("2Print", "GoogleAuth", "User", "")
        Dim fromUserEmail As String = GetSetting("2Print", "GoogleAuth", "UserEmail", "")
        ' The display name becomes a UTF-8 Q-encoded word followed by the address in angle
        ' brackets. For a name "A b", the encoded text is the nine BOM characters and then "A b",
        ' which gives "=?UTF-8?Q?A_b?=<address>".
        Dim fromheader As String = "=?UTF-8?Q?" & Replace(Mid(Replace(QuotedPrintableEncode(fromUser, "utf-8"), "=" & vbCrLf, "", 1, -1, CompareMethod.Text), 10, 10000), " ", "_", 1, -1, CompareMethod.Text) & "?=<" & fromUserEmail & ">"
        ' The first nine characters of the encoded text (the byte-order mark) are dropped and at most
        ' 10000 are kept, as for the sender's name above. Soft line breaks are removed and spaces
        ' become underscores because an encoded word may not contain them.
        Subject1 = "=?UTF-8?Q?" & Replace(Mid(Replace(QuotedPrintableEncode(Subject, "utf-8"), "=" & vbCrLf, "", 1, -1, CompareMethod.Text), 10, 10000), " ", "_", 1, -1, CompareMethod.Text) & "?="
        ' The boundary is a fixed prefix, then the current time as text with dots, colons and
        ' spaces removed (13:05:09 becomes 130509), then a random integer from 0 to 999899 because
        ' Rnd is below 1, then a fixed suffix. This makes it unlikely to occur in the Base64
        ' content.
        boundary = "====cd2Pr5650465468089079" & Replace(Replace(Replace(Now, ".", "", 1, -1, CompareMethod.Text), ":", "", 1, -1, CompareMethod.Text), " ", "", 1, -1, CompareMethod.Text) & Int(999900 * Rnd()) & "004654887778=="
        mimetext = "Content-Type: multipart/mixed; boundary=""" & boundary & """" & vbLf
        mimetext = mimetext & "MIME-Version: 1.0" & vbLf

        ' To is checked only when the message is sent at once. A draft accepts any To text,
        ' including empty.
        If SendWithoutPrompt Then

            If ValidateEmail(mailto) = True Then

                mailto = mailto

            Else

                ' The error code is set as the return value before the message box, so Exit
                ' Function returns it.
                CreateMimeMessageMultipart = "ERROR 3"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'AN:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

            mimetext = mimetext & "to: " & mailto & vbLf

        Else

            mimetext = mimetext & "to: " & mailto & vbLf

        End If

        ' An empty CC leaves the header out. Otherwise it must parse as one address, or the whole
        ' message fails with "ERROR 4"; BCC and Reply-To below follow the same rule.
        If CCto = "" Then

        Else

            If ValidateEmail(CCto) = True Then

                mimetext = mimetext & "cc: " & CCto & vbLf

            Else

                CreateMimeMessageMultipart = "ERROR 4"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'CC:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

        End If

        If BCCto = "" Then

        Else

            If ValidateEmail(BCCto) = True Then

                mimetext = mimetext & "bcc: " & BCCto & vbLf

            Else

                CreateMimeMessageMultipart = "ERROR 5"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'BCC:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

        End If

        If ReplyTo = "" Then

        Else

            If ValidateEmail(ReplyTo) = True Then

                mimetext = mimetext & "Reply-To: " & ReplyTo & vbLf

            Else

                CreateMimeMessageMultipart = "ERROR 6"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'ReplyTo:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

        End If


        mimetext = mimetext & "from: " & fromheader & vbLf
        mimetext = mimetext & "subject: " & Subject1 & vbLf

        ' The header is left out only for the exact text "NO_Keyword". The default empty Keyword
        ' still writes "Keywords: " with no value.
        If Keyword <> "NO_Keyword" Then

            mimetext = mimetext & "Keywords: " & Keyword & vbLf

        End If
        ' The empty line that closes the top-level headers.
        mimetext = mimetext & vbLf


        ' This first delimiter opens the HTML body part; each attachment part below opens with its
        ' own delimiter.
        mimetext = mimetext & "--" & boundary & vbLf


        mimetext = mimetext & "Content-Type: text/html; charset=""utf-8""" & vbLf
        mimetext = mimetext & "MIME-Version: 1.0" & vbLf
        mimetext = mimetext & "Content-Transfer-Encoding: base64" & vbLf & vbLf

        Dim body1 As String
        ' The body is encoded as UTF-8 to match the charset in the part header, then as Base64 on
        ' one unwrapped line; "Hi" becomes "SGk=".
        Dim UnicodeTextBytes As Byte() = Encoding.UTF8.GetBytes(bodytext)
        body1 = System.Convert.ToBase64String(UnicodeTextBytes)

        mimetext = mimetext & body1 & vbLf & vbLf


        For Each attachment In Attachments
            mimetext = mimetext & "--" & boundary & vbLf

            Attachments1 = attachment

            ' The file name is the text after the last backslash, up to 2048 characters.
            ' "C:\x\a.pdf" gives "a.pdf", and a path with no backslash is used whole because
            ' InStrRev returns 0.
            Dim FileName As String = Mid(Attachments1, InStrRev(Attachments1, "\", , CompareMethod.Text) + 1, 2048)
            Dim Patch As String = Mid(Attachments1, 1, Len(Attachments1) - InStrRev(Attachments1, "\", , CompareMethod.Text) - 1)

            If File.Exists(Attachments1) Then



                ' MimeMapping derives the type from the file extension, for example ".pdf" gives
                ' application/pdf.
                mimetext = mimetext & "Content-Type: " & System.Web.MimeMapping.GetMimeMapping(Attachments1) & "; charset=""us-ascii""" & vbLf
                mimetext = mimetext & "MIME-Version: 1.0" & vbLf
                mimetext = mimetext & "Content-Transfer-Encoding: base64" & vbLf

                mimetext = mimetext & "Content-Disposition: attachment; filename=""" & Mid(attachment, InStrRev(attachment, "\", , CompareMethod.Text) + 1, 2048) & """" & vbLf & vbLf
                mimetext = mimetext & ConvertFileToBase64(Attachments1)
                mimetext = mimetext & vbLf & vbLf
            Else
                ' One missing file fails the whole message, and the parts built so far are
                ' discarded.
                CreateMimeMessageMultipart = "ERROR 2"
                Exit Function
            End If
        Next
        ' The boundary with a trailing "--" closes the multipart body.
        mimetext = mimetext & "--" & boundary & "--"

        CreateMimeMessageMultipart = mimetext

Exit1:
        Exit Function
Err1:
        ' Any runtime error in the builder ends here, shows its description and returns "ERROR 0 -
        ' CreateMimeMessageMultipart".
        CreateMimeMessageMultipart = "ERROR 0 - CreateMimeMessageMultipart"
        MsgBox(Err.Description)
        Resume Exit1
    End Function
    ''' <summary>
    ''' Produces the same headers, address checks, error codes and HTML body part as
    ''' CreateMimeMessageMultipart, with no attachment parts, so "ERROR 2" cannot occur. On a
    ''' runtime error it also copies the text built so far to the clipboard.
    ''' </summary>
    Function CreateMimeMessageMultipartNoAttachment(SendWithoutPrompt As Boolean, mailto As String, Subject As String, bodytext As String, Optional CCto As String = "", Optional BCCto As String = "", Optional ReplyTo As String = "", Optional Keyword As String = "") As String
        On Error GoTo Err1
        If Subject = "" Then Subject = "Kein Betreff gefunden (bitte Regex Betreff überprüfen) Windows Registry: 2Print/PDF/RegExt_Betreff - Funktion CreateMimeMessageMultipartNoAttachment"
        Dim body As String
        Dim boundary As String
        Dim mimetext As String
        Dim Subject1 As String
        Dim Attachments1 As String
        Dim emailwithExtension As String
        Dim fromUser As String = GetSetting("2Print", "GoogleAuth", "User", "")
        Dim fromUserEmail As String = GetSetting("2Print", "GoogleAuth", "UserEmail", "")
        Dim fromheader As String = "=?UTF-8?Q?" & Replace(Mid(Replace(QuotedPrintableEncode(fromUser, "utf-8"), "=" & vbCrLf, "", 1, -1, CompareMethod.Text), 10, 10000), " ", "_", 1, -1, CompareMethod.Text) & "?=<" & fromUserEmail & ">"
        Subject1 = "=?UTF-8?Q?" & Replace(Mid(Replace(QuotedPrintableEncode(Subject, "utf-8"), "=" & vbCrLf, "", 1, -1, CompareMethod.Text), 10, 10000), " ", "_", 1, -1, CompareMethod.Text) & "?="
        ' Same boundary scheme as the attachment builder: a time stamp with its separators removed
        ' plus a random number between fixed parts.
        boundary = "====cd2Pr5650465468089079" & Replace(Replace(Replace(Now, ".", "", 1, -1, CompareMethod.Text), ":", "", 1, -1, CompareMethod.Text), " ", "", 1, -1, CompareMethod.Text) & Int(999900 * Rnd()) & "004654887778=="
        mimetext = "Content-Type: multipart/mixed; boundary=""" & boundary & """" & vbLf
        mimetext = mimetext & "MIME-Version: 1.0" & vbLf

        If SendWithoutPrompt Then

            If ValidateEmail(mailto) = True Then

                mailto = mailto

            Else

                CreateMimeMessageMultipartNoAttachment = "ERROR 3"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'AN:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

            mimetext = mimetext & "to: " & mailto & vbLf

        Else

            mimetext = mimetext & "to: " & mailto & vbLf

        End If

        If CCto = "" Then

        Else

            If ValidateEmail(CCto) = True Then

                mimetext = mimetext & "cc: " & CCto & vbLf

            Else

                CreateMimeMessageMultipartNoAttachment = "ERROR 4"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'CC:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

        End If

        If BCCto = "" Then

        Else

            If ValidateEmail(BCCto) = True Then

                mimetext = mimetext & "bcc: " & BCCto & vbLf

            Else

                CreateMimeMessageMultipartNoAttachment = "ERROR 5"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'BCC:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

        End If

        If ReplyTo = "" Then

        Else

            If ValidateEmail(ReplyTo) = True Then

                mimetext = mimetext & "Reply-To: " & ReplyTo & vbLf

            Else

                CreateMimeMessageMultipartNoAttachment = "ERROR 6"

                MsgBox("Sie haben keine gültige E-Mail-Adresse Type: 'ReplyTo:' angegeben!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Administrator")

                Exit Function

            End If

        End If


        mimetext = mimetext & "from: " & fromheader & vbLf
        mimetext = mimetext & "subject: " & Subject1 & vbLf

        If Keyword <> "NO_Keyword" Then

            mimetext = mimetext & "Keywords: " & Keyword & vbLf

        End If
        mimetext = mimetext & vbLf

        mimetext = mimetext & "--" & boundary & vbLf


        mimetext = mimetext & "Content-Type: text/html; charset=""utf-8""" & vbLf
        mimetext = mimetext & "MIME-Version: 1.0" & vbLf
        mimetext = mimetext & "Content-Transfer-Encoding: base64" & vbLf & vbLf

        'Basic 64 Encoding
        Dim body1 As String
        Dim UnicodeTextBytes As Byte() = Encoding.UTF8.GetBytes(bodytext)
        body1 = System.Convert.ToBase64String(UnicodeTextBytes)

        mimetext = mimetext & body1 & vbLf & vbLf

        ' The closing delimiter comes right after the body part because there are no attachment
        ' parts.
        mimetext = mimetext & "--" & boundary & "--"

        Return mimetext

Exit1:
        Exit Function
Err1:
        ' Puts the partly built MIME text on the Windows clipboard before the error code is
        ' returned.
        System.Windows.Forms.Clipboard.SetText(mimetext)
        CreateMimeMessageMultipartNoAttachment = "ERROR 0 - CreateMimeMessageMultipartNoAttachment"
        MsgBox(Err.Description)
        Resume Exit1

    End Function

End Class
