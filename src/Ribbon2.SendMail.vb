' Turns the document open in the running Word instance into a PDF with a background and prepares
' an email to the customer with that PDF attached, either as a Gmail draft or as an Outlook mail
' shown for editing. sendmail runs the whole flow on the UI thread. It checks its inputs, starts
' the PDF export on a background thread, reads the document text through the Word selection, and
' extracts from it the discount check, customer addresses, contact, date, subject, salutation and
' salesman. It then waits for the export thread, starts a second thread that adds the background,
' fills an HTML template while that thread runs, and waits again before attaching the result.
' GetDocType chooses the template from the subject, and DeaktInfo_Click shows a message chosen by
' ErrReason.
Imports System.IO
Imports System.Security
Imports System.Security.Principal
Imports Microsoft.Office.Tools.Ribbon
Partial Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase


    ''' <summary>
    ''' Every early exit returns without creating a mail; exits after the progress form PDFInfo is
    ''' shown close it first.
    ''' </summary>
    Private Sub sendmail()
        Dim KundenMailAdressen As String = vbNullString
        Dim WordSelection As String = vbNullString
        ' Nothing assigns the default Date value; the Outlook path treats that value as no date
        ' and leaves deferred delivery unset.
        Dim UserSelectionDate As Date = Nothing
        ' This initial subject is always overwritten by GetSubjet's result or by the fallback text
        ' below, so it never reaches the mail.
        Dim Betreff As String = "Angebot DALVAVAN Fenster/Haustüren/Innentüren"
        Dim VorlageStyle As String = ""
        Dim VerkauferName As String = ""
        Dim VerkauferHandy As String = ""
        Dim VerkauferMail As String = ""
        Dim WordSelectionSign As String = ""
        Dim HTMLBody As String = ""
        Dim PDFInfo As New PDFAusgabe
        ' Both checks run before the progress form is shown or the export thread starts, so these
        ' exits need no cleanup.
        If System.IO.File.Exists(Background) = False Then
            MessageBox.Show("Kann die Datei " & Background & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub
        End If
        If System.IO.Directory.Exists(Outputpath) = False Then
            MessageBox.Show("Kann den Ausgabepfad " & Outputpath & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub
        End If
        PDFInfo.Label2.Text = "Das Dokument wird als PDF-Datei ausgegeben...."
        PDFInfo.Refresh()
        ' The PDF export runs on its own thread while this thread keeps reading the document;
        ' IsBackground lets the process end without waiting for it, and the wait loop further down
        ' must finish before the background step starts.
        Dim ThreadOutput As New Threading.Thread(AddressOf ThreadOutputPDF)
        ThreadOutput.IsBackground = True
        ThreadOutput.Start()
        PDFInfo.Show()
        PDFInfo.ProgressBar1.Maximum = 100
        PDFInfo.ProgressBar1.Minimum = 0
        PDFInfo.ProgressBar1.Value = 5
        PDFInfo.Refresh()
        Cursor.Current = Cursors.WaitCursor
        'Create Objects
        PDFInfo.Label2.Text = "Erstelle Objekt 'Word.Application'"
        PDFInfo.Refresh()

        Dim Anwendung As Microsoft.Office.Interop.Word.Application
        ' GetObject with an empty path attaches to an already running Word instance instead of
        ' starting one, and ActiveDocument is the document the user has open.
        Anwendung = GetObject(, "Word.Application")
        'Save Files to Temp
        Dim ActiveDokument As String = Anwendung.ActiveDocument.Name() 'PDF File
        ' Both output names are built from the active document name. For example, Outputpath
        ' C:\Out and document Offer.docx give C:\Out\Offer.docx.pdf and C:\Out\Offer.docxBG.pdf.
        ' The BG file is attached to the mail, and the plain file is deleted at the end.
        Dim PDFPath As String = Outputpath & "\" & ActiveDokument & ".pdf"
        Dim PDFBgPath As String = Outputpath & "\" & ActiveDokument & "BG.pdf"
        Dim PDFVerkauferMail As String = ""
        PDFInfo.ProgressBar1.Value = 8
        PDFInfo.Refresh()
        PDFInfo.Label2.Text = "Markiere Text für Auswertung der Textfragmente"
        PDFInfo.Refresh()

        ' Selecting from 0 to the character count spans the whole document, so Selection.Text
        ' returns its full text; the selection is collapsed to 0 right after reading.
        Anwendung.Selection.Start = 0
        Anwendung.Selection.End = Anwendung.ActiveDocument.Characters.Count
        PDFInfo.ProgressBar1.Value = 10
        PDFInfo.Refresh()

        WordSelection = Anwendung.Selection.Text.ToString
        Anwendung.Selection.Start = 0
        Anwendung.Selection.End = 0
        ' ConditionsWarning judges the price conditions parsed from the text. On a warning the
        ' user must answer Yes to continue, with No as the default button; the empty Then branch
        ' simply falls through.
        If ConditionsWarning(GetPriceConditions(WordSelection)) = True Then
            If MsgBox("Achtung!" & vbNewLine & vbNewLine & "Der maximale Rabatt wurde überschritten, möchten Sie fortfahren?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "2Print") = MsgBoxResult.Yes Then
            Else
                PDFInfo.Close()
                Exit Sub
            End If
        End If
        ' GetEMailAdresses returns a semicolon-separated list, or a fixed sentinel address when it
        ' found none, which is handled like an empty result.
        KundenMailAdressen = GetEMailAdresses(WordSelection)
        If KundenMailAdressen = "keineAdresse@domain.com" Then
            Anwendung.Selection.Start = 0
            Anwendung.Selection.End = 0
            PDFInfo.Close()
            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Exclamation, "2Print")
            Exit Sub
        End If
        Dim ContantDataPhoneMobile As String = GetContactDataPhoneMobile(WordSelection)
        Dim ContactDataName As String = GetContactDataName(WordSelection)


        ' An address is kept only when it differs from every entry in IgnoreMailadresses, that is,
        ' when its mismatch count equals the list size. With IgnoreMailadresses = {office@a} and
        ' k@b;office@a, k@b scores 1 of 1 and stays, while office@a scores 0 and is dropped. An
        ' empty ignore list keeps every address because 0 equals 0.
        Dim CustomerMailAdresslist() As String = Split(KundenMailAdressen, ";", -1, CompareMethod.Text)
        Dim ExcludedItemCount As Long = 0
        Dim CustomerMailAdresses As String = ""
        For Each Item In CustomerMailAdresslist
            For Each MailAdress In IgnoreMailadresses
                If Item <> MailAdress Then
                    ExcludedItemCount += 1
                End If
            Next
            If ExcludedItemCount = IgnoreMailadresses.Count Then
                CustomerMailAdresses = CustomerMailAdresses & Item & ";"
            End If
            ExcludedItemCount = 0
        Next
        ' Removes the trailing separator added by the loop, e.g. k@b;m@c; becomes k@b;m@c.
        If CustomerMailAdresses.EndsWith(";") Then
            CustomerMailAdresses = Mid(CustomerMailAdresses, 1, Len(CustomerMailAdresses) - 1)
        End If
        ' Reached when every extracted address was on the ignore list.
        If CustomerMailAdresses = "" Then
            Anwendung.Selection.Start = 0
            Anwendung.Selection.End = 0
            PDFInfo.Close()
            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Exclamation, "2Print")
            Exit Sub
        End If
        ' The first remaining address is stored in PDFVerkauferMail.
        Dim KundenMailAdressenSplit() As String = Split(CustomerMailAdresses, ";", -1, CompareMethod.Text)
        Dim AdressenCnt As Long = KundenMailAdressenSplit.Count
        If AdressenCnt >= 1 Then
            PDFVerkauferMail = KundenMailAdressenSplit(0)
        Else
            PDFVerkauferMail = "keine@domain.com"
            PDFInfo.Close()
            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Critical, "2Print Error - Sub PDFMail_Click")
            Exit Sub
        End If

        UserSelectionDate = GetDocumentDate(WordSelection)

        'Get Betreff
        PDFInfo.ProgressBar1.Value = 12
        PDFInfo.Refresh()
        PDFInfo.Label2.Text = "Versuche Betreff zu lesen und generieren"
        PDFInfo.Refresh()
        ' An empty subject is replaced by a message pointing at the registry regex setting, so the
        ' mail never gets a blank subject and GetDocType still receives text.
        Betreff = GetSubjet(WordSelection)
        'StarsignBox: Check if String empty
        If Betreff = "" Then
            Betreff = "Kein Betreff gefunden (bitte Regex Betreff überprüfen) Windows Registry: 2Print/PDF/RegExt_Betreff"
        End If


        ' The template depends on the document type taken from the subject. An unknown type, an
        ' empty path or a missing file leaves VorlageStyle empty, so the body gets no template
        ' content.
        If GetDocType(Betreff) = "Auftrag" Then
            If PathVorlageAuftrag = "" Then
            Else
                If File.Exists(PathVorlageAuftrag) Then
                    VorlageStyle = File.ReadAllText(PathVorlageAuftrag, System.Text.Encoding.UTF8)
                End If
            End If
        ElseIf GetDocType(Betreff) = "Angebot" Then
            If PathVorlage = "" Then
            Else
                If File.Exists(PathVorlage) Then
                    VorlageStyle = File.ReadAllText(PathVorlage, System.Text.Encoding.UTF8)
                End If
            End If
        Else

        End If


        'Get Anrede
        PDFInfo.Label2.Text = "Versuche Anrede zu lesen und generieren"
        PDFInfo.Refresh()
        Dim Anrede As String = GetAnrede(WordSelection)
        Dim WordSelection2 As String = ""


        'Get SalesMan
        Anwendung.Selection.End = Anwendung.ActiveDocument.Characters.Count
        Anwendung.Selection.Start = Anwendung.Selection.End - LenghWordSelection2
        PDFInfo.Label2.Text = "Versuche Verkäufer zu ermitteln und generieren"
        PDFInfo.Refresh()
        WordSelection2 = Anwendung.Selection.Text.ToString
        Anwendung.Selection.Start = 0
        Anwendung.Selection.End = 0
        ' GetSalesMan is called once per field, so the same text is parsed three times and each
        ' result is indexed by its key.
        VerkauferMail = GetSalesMan(WordSelection)("VerkauferMail")
        VerkauferName = GetSalesMan(WordSelection)("VerkauferName")
        VerkauferHandy = GetSalesMan(WordSelection)("VerkauferHandy")
        Anwendung.Selection.Start = 1
        Anwendung.Selection.End = 1

        PDFInfo.ProgressBar1.Value = 15
        PDFInfo.Refresh()

        PDFInfo.ProgressBar1.Value = 55
        PDFInfo.Refresh()
        PDFInfo.Label2.Text = "Warte darauf dass Microsoft Word die PDF-Ausgabe abschließt..."
        PDFInfo.Refresh()
        ' Polls the export thread until it has stopped, pumping messages with DoEvents so the
        ' progress form keeps repainting; the background thread is only started after this loop
        ' ends.
        Do Until ThreadOutput.ThreadState.HasFlag(Threading.ThreadState.Stopped)
            Application.DoEvents()
        Loop


        'Add Background Watermark
        PDFInfo.Label2.Text = "Ausgegebenes PDF-Dokument wird mit Hintergrund versehen"
        PDFInfo.Refresh()
        ' This thread runs while the template is filled below, and the wait before the delivery
        ' branch makes sure PDFBgPath is used only after the thread has stopped.
        Dim ThreadBGWatermark As New Threading.Thread(AddressOf ThreadAddBackgroundWatermark)
        ThreadBGWatermark.IsBackground = True
        ThreadBGWatermark.Start()


        PDFInfo.ProgressBar1.Value = 75
        PDFInfo.Refresh()
        PDFInfo.ProgressBar1.Value = 80
        PDFInfo.Refresh()
        ' Inserts the salutation as the first paragraph after every body tag, matched without
        ' regard to case.
        HTMLBody = Replace(VorlageStyle, "<body>", "<body><p>" & Anrede & "</p>", 1, -1, CompareMethod.Text)
        'Add Salesman
        If VerkauferName = "" Then
            HTMLBody = Replace(HTMLBody, VerkauferName_Placeholder, "", 1, -1, CompareMethod.Text)
        Else
            HTMLBody = Replace(HTMLBody, VerkauferName_Placeholder, VerkauferName, 1, -1, CompareMethod.Text)
        End If
        If VerkauferHandy = "" Then
            HTMLBody = Replace(HTMLBody, VerkauferHandy_Placeholder, "", 1, -1, CompareMethod.Text)
        Else
            HTMLBody = Replace(HTMLBody, VerkauferHandy_Placeholder, VerkauferHandy, 1, -1, CompareMethod.Text)
        End If
        If VerkauferMail = "" Then
            HTMLBody = Replace(HTMLBody, VerkauferMail_Placeholder, "", 1, -1, CompareMethod.Text)
        Else
            HTMLBody = Replace(HTMLBody, VerkauferMail_Placeholder, VerkauferMail, 1, -1, CompareMethod.Text)
        End If

        ' For a Kalkulant user only the start and end markers are removed, so the section between
        ' them stays; for other users the markers remain in the HTML unchanged.
        If UserKalkulant = True Then
            HTMLBody = Replace(HTMLBody, HTML_Abschnitt_Kalkulant_ENDE, "", 1, -1, CompareMethod.Text)
            HTMLBody = Replace(HTMLBody, HTML_Abschnitt_Kalkulant_START, "", 1, -1, CompareMethod.Text)
        End If

        ' Uses the Google account name and address when the registry shows a logged-in Google user
        ' with both values set and the client-secret JSON file exists in the user's local app
        ' data. Otherwise the locally configured user values are used. The same test is repeated
        ' below to choose Gmail or Outlook, so the body and the delivery channel agree.
        If GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "").ToLower = "true" And GetSetting("2Print", "GoogleAuth", "UserEmail", "") <> "" And GetSetting("2Print", "GoogleAuth", "User", "") <> "" And System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json") = True Then
            HTMLBody = Replace(HTMLBody, Placeholder_UserUsername, GetSetting("2Print", "GoogleAuth", "User", ""), 1, -1, CompareMethod.Text)
            HTMLBody = Replace(HTMLBody, Placeholder_UserEMailAdresse, GetSetting("2Print", "GoogleAuth", "UserEmail", ""), 1, -1, CompareMethod.Text)
        Else
            HTMLBody = Replace(HTMLBody, Placeholder_UserUsername, UserUsername, 1, -1, CompareMethod.Text)
            HTMLBody = Replace(HTMLBody, Placeholder_UserEMailAdresse, UserEMailAdresse, 1, -1, CompareMethod.Text)
        End If
        HTMLBody = Replace(HTMLBody, Placeholder_UserFestnetztelefon, UserFestnetztelefon, 1, -1, CompareMethod.Text)
        HTMLBody = Replace(HTMLBody, Placeholder_UserMobiltelefon, UserMobiltelefon, 1, -1, CompareMethod.Text)
        PDFInfo.Label2.Text = "Warte auf Hintergrund ...."
        PDFInfo.Refresh()
        ' Must finish before the attachment path PDFBgPath is handed to Gmail or Outlook.
        Do Until ThreadBGWatermark.ThreadState.HasFlag(Threading.ThreadState.Stopped)
            Application.DoEvents()
        Loop
        PDFInfo.Label2.Text = "Hintergrund wurde hinzugefügt!"
        PDFInfo.Refresh()

        If GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "").ToLower = "true" And GetSetting("2Print", "GoogleAuth", "UserEmail", "") <> "" And GetSetting("2Print", "GoogleAuth", "User", "") <> "" And System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json") = True Then
            PDFInfo.Label2.Text = "Erstelle Objekt 'Gmail'"
            PDFInfo.Refresh()
            Dim Tree As String = ""
            Dim FilesPDF() As String = {PDFBgPath}
            ' CreateGoogleGmailEmail returns JSON text. The draft's message.threadId is read from
            ' it with Newtonsoft.Json and used to open that draft in the Gmail web interface in
            ' the default browser.
            Tree = CreateGoogleGmailEmail(False, CustomerMailAdresses, Betreff, HTMLBody, FilesPDF, "", "", "", "DALVAVAN_Angebote")
            Dim JSONData As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(Tree)
            Dim ThreadPathString As String = JSONData.Item("message").Item("threadId")
            System.Diagnostics.Process.Start("https://mail.google.com/mail/u/0/#drafts/" & ThreadPathString)

            ' A registry value of 0 disables the follow-up reminder; GetSetting returns a string,
            ' which VB converts for the numeric comparison.
            If GetSetting("2Print", "PDF", "OutlookTask", "0") = 0 Then
            Else
                ' A document date in the past is moved to now, so the reminder days are counted
                ' from today.
                If UserSelectionDate < Now Then
                    UserSelectionDate = Now
                End If
                ' The reminder defaults to 12 days. A DaysToRemind value is used only if it is
                ' numeric and strictly between 2 and 30: 7 gives 7 days, while 2 or 30 fall back
                ' to 12.
                Dim EventReminderTime As Integer = 12
                If GetSetting("2Print", "PDF", "DaysToRemind", "") <> "" And IsNumeric(GetSetting("2Print", "PDF", "DaysToRemind", "")) = True Then
                    If GetSetting("2Print", "PDF", "DaysToRemind", "") > 2 And GetSetting("2Print", "PDF", "DaysToRemind", "") < 30 Then
                        EventReminderTime = CInt(GetSetting("2Print", "PDF", "DaysToRemind", ""))
                    End If
                End If
                Dim EventReminderDate As Date = DateAdd(DateInterval.Day, EventReminderTime, UserSelectionDate)




                ' The German culture supplies the German weekday names compared below. A date on
                ' Samstag moves 2 days and a date on Sonntag moves 1 day, both landing on the
                ' following Monday. For example, a date plus 12 days that falls on a Saturday
                ' becomes the date plus 14.
                Dim ci As New Globalization.CultureInfo("de-DE")
                Dim weekday As String = ci.DateTimeFormat.GetDayName(DateAdd(DateInterval.Day, EventReminderTime, UserSelectionDate).DayOfWeek)
                If weekday = "Samstag" Then
                    EventReminderDate = DateAdd(DateInterval.Day, EventReminderTime + 2, UserSelectionDate)
                End If
                If weekday = "Sonntag" Then
                    EventReminderDate = DateAdd(DateInterval.Day, EventReminderTime + 1, UserSelectionDate)
                End If

                ' A setting of 1 creates a calendar event from 11:00 to 12:00 on the reminder
                ' date, and any other value creates a task due that date. Both titles combine the
                ' contact name, the mobile number and the subject with Projekt removed, followed
                ' by nachrufen.
                If GetSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", "0") = 1 Then
                    'Add an Google Calendar Event
                    Dim GoogleCalendarEventID As Dictionary(Of String, String) = GoogleAddCalendarEvent(ContactDataName & " - " & ContantDataPhoneMobile & " - " & Replace(Betreff, "Projekt ", "", 1, -1, CompareMethod.Text) & " nachrufen", Format(EventReminderDate, "yyyy-MM-dd") & "T11:00:00", Format(EventReminderDate, "yyyy-MM-dd") & "T12:00:00", "", "büro")
                    ' A RespStatus entry of Error in the returned dictionary marks a failed event;
                    ' the user is only warned and the flow continues.
                    For Each item As KeyValuePair(Of String, String) In GoogleCalendarEventID
                        If item.Key = "RespStatus" And item.Value = "Error" Then
                            MsgBox("Der Erinnerungs-Kalender Eintrag konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
                        End If
                    Next
                Else
                    'Add a Google Aufgabe
                    Dim GoogleTaskID As Dictionary(Of String, String) = GoogleAddTask(ContactDataName & " - " & ContantDataPhoneMobile & " - " & Replace(Betreff, "Projekt ", "", 1, -1, CompareMethod.Text) & " nachrufen", "", Format(EventReminderDate, "yyyy-MM-dd"))
                    ' For tasks the failure key is FNStatus rather than RespStatus.
                    For Each item As KeyValuePair(Of String, String) In GoogleTaskID
                        If item.Key = "FNStatus" And item.Value = "Error" Then
                            MsgBox("Die Aufgabe konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
                        End If
                    Next
                End If

            End If
        Else
            'Create Outlook Connection
            PDFInfo.Label2.Text = "Erstelle Objekt 'Microsoft Outlook Application'"
            PDFInfo.Refresh()

            Dim MailItem As Microsoft.Office.Interop.Outlook.MailItem
            Dim CalItem As Microsoft.Office.Interop.Outlook.AppointmentItem

            Dim OutlookApp As New Microsoft.Office.Interop.Outlook.Application

            ' The Outlook branch builds the mail and shows it with Display for the user to review;
            ' nothing here calls Send.
            MailItem = OutlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)
            With MailItem
                If CustomerMailAdresses = "" Then
                    .[To] = ""
                Else
                    .[To] = CustomerMailAdresses
                End If
                PDFInfo.Label2.Text = "Füge dem E-Mail die Dokumente hinzu"
                PDFInfo.Refresh()
                .Categories = "DALVAVAN_Angebote"
                .Attachments.Add(PDFBgPath)
                .Subject = Betreff
                .BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
                PDFInfo.Label2.Text = "Editiere E-Mail Body"
                PDFInfo.Refresh()

                .HTMLBody = HTMLBody
                PDFInfo.ProgressBar1.Value = 85
                PDFInfo.Refresh()
                ' The default Date means no document date; any other value makes Outlook hold the
                ' sent mail until that time.
                If UserSelectionDate = Nothing Then
                Else
                    .DeferredDeliveryTime = UserSelectionDate
                End If

                ' The appointment is created only when OutlookTaskRemind is set. It takes its
                ' subject from the document name, gets a one-minute reminder and is saved
                ' directly.
                If OutlookTaskRemind = True Then
                    CalItem = OutlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olAppointmentItem)
                    PDFInfo.ProgressBar1.Value = 90
                    PDFInfo.Refresh()
                    With CalItem
                        .Subject = ActiveDokument & " nach-telefonieren."
                        .ReminderMinutesBeforeStart = 1
                        .Body = ""
                        .Categories = "DALVAVAN_Angebot"

                        .Save()
                    End With
                End If

                .Display()
            End With

            OutlookApp.ActiveWindow()
            ' Drops the references to the Outlook COM objects once the mail is displayed.
            OutlookApp = Nothing
            MailItem = Nothing
            CalItem = Nothing
        End If


        PDFInfo.ProgressBar1.Value = 95
        PDFInfo.Refresh()
        'Open E-Mail
        PDFInfo.Label2.Text = "Öffne fertig generiertes E-Mail"
        PDFInfo.Refresh()
        'Delete Temp PDF
        PDFInfo.Label2.Text = "Lösche temporäres PDF-Dokument"
        PDFInfo.Refresh()
        ' Deletes the plain PDF, while the BG version stays on disk as the attachment; Kill raises
        ' an error if the file is missing.
        Kill(PDFPath)
        PDFInfo.Label2.Text = "Fertig"
        PDFInfo.Refresh()
        PDFInfo.ProgressBar1.Value = 100
        PDFInfo.Refresh()
        PDFInfo.Close()
        ' Restores the normal cursor at the end of a completed run.
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Angebot is tested first, so a subject containing both Angebot and Auftrag/Bestellung counts
    ''' as Angebot. The match is case-sensitive, and any other subject yields unknown, for which
    ''' sendmail loads no template.
    ''' </summary>
    Private Function GetDocType(InputString As String) As String
        Dim result As String = "unknown"
        If InputString.Contains("Angebot") Then
            result = "Angebot"
        ElseIf InputString.Contains("Auftrag/Bestellung") Then
            result = "Auftrag"
        Else
            result = "unknown"
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns True when the current Windows identity is in the built-in Administrators role.
    ''' </summary>
    Private Function IsAdmin() As Boolean
        Dim id As WindowsIdentity = WindowsIdentity.GetCurrent()
        Dim principal As WindowsPrincipal = New WindowsPrincipal(id)
        Return principal.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' ErrReason 1 is running as administrator, 2 is the missing SaveAsPDF add-in, and 3 is both.
    ''' Any other value shows the fixed admin-mode text.
    ''' </summary>
    Private Sub DeaktInfo_Click(sender As Object, e As RibbonControlEventArgs) Handles DeaktInfo.Click
        If ErrReason = 1 Then
            MessageBox.Show("2Print Meldung:" & vbCr & vbCr & "Microsoft Office Word wird mit Administratorrechten ausgeführt und lädt daher die falschen Benutzereinstellungen, das bedeutet, dass es eventuell nicht möglich ist auf Netzwerklaufwerke oder Netzwerkpfade zuzugreifen. Microsoft Office Word oder das Programm welches diese Microsoft Office Word Instanz öffnet, darf nicht mit Administratorrechten ausgeführt werden!", "2Print: Stopp", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        ElseIf ErrReason = 2 Then
            MessageBox.Show("Das benötigte AddIn 'SaveAsPDF' ist nicht installiert! Bitte installieren Sie dieses um diese Funktion nützen zu können.", "Fehlendes AddIn", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        ElseIf ErrReason = 3 Then
            ' Value 3 joins both texts with a blank line and keeps the title and icon of the admin
            ' message.
            MessageBox.Show("2Print Meldung:" & vbCr & vbCr & "Microsoft Office Word wird mit Administratorrechten ausgeführt und lädt daher die falschen Benutzereinstellungen, das bedeutet, dass es eventuell nicht möglich ist auf Netzwerklaufwerke oder Netzwerkpfade zuzugreifen. Microsoft Office Word oder das Programm welches diese Microsoft Office Word Instanz öffnet, darf nicht mit Administratorrechten ausgeführt werden!" & vbCr & vbCr & "Das benötigte AddIn 'SaveAsPDF' ist nicht installiert! Bitte installieren Sie dieses um diese Funktion nützen zu können.", "2Print: Stopp", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        Else
            ' Other values are passed on to DeaktInfoAdminMode with the original sender and event
            ' args.
            DeaktInfoAdminMode(sender, e)

        End If
    End Sub

End Class
