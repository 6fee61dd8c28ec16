' Turns the Word document open in the running Word instance into an offer or order that is sent by
' Gmail with a Google Drive folder link instead of attachments. Button3_Click reads text from the
' start and end of the document and pulls addresses, subject, salutation, seller data and dates
' out of it. It then exports a PDF with a background, fills an HTML template, creates and shares a
' Drive folder, and saves a Gmail draft that links to it. Files collected in a per-recipient temp
' folder and product sheets referenced by stored IDs are added to that folder, after which
' Google_UpdateDraftAsync saves the draft again and the temp folder is removed. Work starts only
' when the Google login settings and the client secret file are present.
Imports System.IO
Imports Microsoft.Office.Interop.Word
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class Ribbon2
    Inherits RibbonBase

    ''' <summary>
    ''' Runs the whole send sequence on the UI thread. Each asynchronous Google call below is
    ''' blocked on with GetAwaiter().GetResult, so the ribbon does not respond until the last step
    ''' has finished.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As RibbonControlEventArgs) Handles Button3.Click
        Dim GoogleDriveFolder As String = ""
        Dim _Mailadresse As String = Nothing
        Dim str_Language As String = Nothing
        Dim DateOfficalDocument As Date = System.DateTime.MinValue
        Dim Betreff As String = "Angebot DALVAVAN Fenster/Haustüren/Innentüren"
        Dim Überschrift As String = ""
        Dim Zeilenabstand As String = ""
        Dim Signatur As String = ""
        Dim Termin As String = ""
        Dim Firmensignatur As String = ""
        Dim pp As String = ""
        Dim _MailEmpfaenger As String = Nothing
        ' GetTempPath ends with a directory separator, so appending the first recipient address
        ' below yields a subfolder of the temp directory named after that address.
        Dim TempDirPDFFiles As String = System.IO.Path.GetTempPath
        Dim anrede As String = ""
        Dim GoogleDrive_x_kundenmail As String = ""
        Dim app As Microsoft.Office.Interop.Word.Application = Nothing
        Dim PathTempBGDocName As String = ""
        Dim docName As String = ""
        Dim outputFileName As String = ""
        Dim GoogleDrive_x_kundenname As String = ""
        Dim angebot_temp_outlookmailadressen As String = ""
        Dim sampleEmailsArray_ As String()
        Dim count_angebot_temp_outlookmailadressen As Long = 0
        Dim lengh As Long = 0
        Dim array_angebot_temp_outlookmailadressen As String()
        Dim ReminderDate As String = ""
        Dim response As MsgBoxResult
        Dim NewfileName As String = ""
        Dim AnzahlangehaengterDateien As Long = 0

        ' The client secret file must exist under the user's local AppData folder; here it is only
        ' tested for existence.
        Dim strFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\" & "client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"

        ' All four conditions are evaluated because this uses And, not AndAlso. The stored login
        ' flag must read true in any letter case, the user e-mail and user name must be non-empty,
        ' and the secret file must exist; otherwise only the sign-in hint in the Else branch is
        ' shown.
        If GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "").ToLower = "true" And GetSetting("2Print", "GoogleAuth", "UserEmail", "") <> "" And GetSetting("2Print", "GoogleAuth", "User", "") <> "" And System.IO.File.Exists(strFilePath) Then

            ' Background and Outputpath are checked before the progress form opens, so a missing
            ' file or folder aborts without touching Word.
            If Not System.IO.File.Exists(Background) Then
                System.Windows.Forms.MessageBox.Show("Kann die Datei " & Background & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Exit Sub
            End If

            If Not System.IO.Directory.Exists(Outputpath) Then
                System.Windows.Forms.MessageBox.Show("Kann den Ausgabepfad " & Outputpath & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Exit Sub
            End If

            Dim frm As New PDFAusgabe

            anrede = ""
            frm.Show()
            frm.ProgressBar1.Maximum = 100
            frm.ProgressBar1.Minimum = 0
            frm.ProgressBar1.Value = 5
            frm.Refresh()
            Cursor.Current = Cursors.WaitCursor
            ' Erstelle eine Instanz der Word-Anwendung
            frm.Label2.Text = "Erstelle Objekt 'Word.Application'"
            frm.Refresh()
            ' GetObject with an empty path attaches to an already running Word instance and fails
            ' when none is running; the active document is the one that gets exported.
            app = GetObject(, "Word.Application")
            docName = app.ActiveDocument.Name
            ' docName keeps its extension, so a document named Angebot.docx is exported to
            ' Outputpath\Angebot.docx.pdf and its background version goes to
            ' Outputpath\Angebot.docxBG.pdf.
            outputFileName = Outputpath & "\" & docName & ".pdf"
            PathTempBGDocName = Outputpath & "\" & docName & "BG.pdf"
            frm.ProgressBar1.Value = 8
            frm.Refresh()
            ' This section will get the different values of the word doc and set it to the variables above 
            frm.Label2.Text = "Markiere Text für Auswertung der Textfragmente"
            frm.Refresh()
            ' Selecting the first LenghWordSelection1 characters gives the text block from which
            ' every Get helper below parses addresses, dates, subject and salutation.
            app.Selection.Start = 0
            app.Selection.End = LenghWordSelection1
            frm.ProgressBar1.Value = 10
            frm.Refresh()
            str_Language = app.Selection.Text.ToString

            If ConditionsWarning(GetPriceConditions(str_Language)) = True Then
                ' vbDefaultButton2 makes No the default, so only an explicit Yes continues past
                ' the discount warning.
                response = MsgBox("Achtung!" & vbNewLine & vbNewLine & "Der maximale Rabatt wurde überschritten, möchten Sie fortfahren?", vbYesNo + vbCritical + vbDefaultButton2, "2Print")
                If response = vbYes Then
                Else
                    frm.Close()
                    Exit Sub
                End If
            End If

            _Mailadresse = GetEMailAdresses(str_Language)
            ReminderDate = GetContactDataPhoneMobile(str_Language)
            GoogleDrive_x_kundenname = GetContactDataName(str_Language)
            angebot_temp_outlookmailadressen = ""
            sampleEmailsArray_ = Split(_Mailadresse, ";", , CompareMethod.Text)
            count_angebot_temp_outlookmailadressen = 0
            ' An address is kept only if it differs from every entry in IgnoreMailadresses. The
            ' inner loop counts mismatches, and the address passes when that count equals the list
            ' size. With an ignore list of two entries, an address matching neither scores 2 and
            ' is appended with a trailing semicolon, while one matching either scores 1 and is
            ' dropped. Duplicates in the source are kept each time they occur.
            For Each fcount_angebot_temp_outlookmailadressen As String In sampleEmailsArray_
                array_angebot_temp_outlookmailadressen = IgnoreMailadresses
                For Each AIMA As String In array_angebot_temp_outlookmailadressen
                    If fcount_angebot_temp_outlookmailadressen <> AIMA Then
                        count_angebot_temp_outlookmailadressen = count_angebot_temp_outlookmailadressen + 1
                    End If
                Next
                If count_angebot_temp_outlookmailadressen = IgnoreMailadresses.Count Then
                    angebot_temp_outlookmailadressen = angebot_temp_outlookmailadressen & fcount_angebot_temp_outlookmailadressen & ";"
                End If
                count_angebot_temp_outlookmailadressen = 0
            Next
            ' The trailing separator added by the loop is cut off, so the joined list reads a;b
            ' rather than a;b; when it is handed to Gmail.
            If angebot_temp_outlookmailadressen.EndsWith(";") = True Then
                angebot_temp_outlookmailadressen = Mid(angebot_temp_outlookmailadressen, 1, Len(angebot_temp_outlookmailadressen) - 1)
            End If

            ' An empty list means either that no address was found or that every found address was
            ' on the ignore list; the selection is collapsed before returning.
            If angebot_temp_outlookmailadressen = "" Then
                app.Selection.Start = 0
                app.Selection.End = 0
                frm.Close()
                MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", vbExclamation, "2Print")
                Exit Sub
            End If

            sampleEmailsArray_ = Split(angebot_temp_outlookmailadressen, ";", , CompareMethod.Text)
            lengh = sampleEmailsArray_.Count()
            If lengh >= 1 Then
                ' The first kept address names the temp folder for this run, but every kept
                ' recipient still receives the draft through angebot_temp_outlookmailadressen.
                _MailEmpfaenger = sampleEmailsArray_(0)
            Else
                _MailEmpfaenger = "keine@domain.com"
                MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", vbCritical, "2Print Error - Sub Button3_Click")
                Exit Sub
            End If

            ' Temp-Attachment Ordner für Kunden erstellen
            If Not System.IO.Directory.Exists(TempDirPDFFiles & _MailEmpfaenger) Then
                System.IO.Directory.CreateDirectory(TempDirPDFFiles & _MailEmpfaenger)
            End If

            ' Both date bounds are inclusive; outside the window, or with no AdditionalDoc path,
            ' nothing is copied.
            If Date.Today >= AdditionalDocument_StartDate And Date.Today <= AdditionalDocument_EndDate Then
                If AdditionalDoc = "" Then
                Else
                    If System.IO.File.Exists(AdditionalDoc) Then
                        ' A copy left in the folder by an earlier run is overwritten.
                        System.IO.File.Copy(AdditionalDoc, TempDirPDFFiles & _MailEmpfaenger & "\" & Mid(AdditionalDoc, InStrRev(AdditionalDoc, "\", , CompareMethod.Text), 1000), True)
                    End If
                End If
            End If

            ' The JSON left in the customer's temp folder is read before GetDalvavanProducts. It
            ' is then deleted so the upload loop, which sends every file in that folder, does not
            ' upload it.
            Dim strFilePath2print As String = TempDirPDFFiles & _MailEmpfaenger & "\2PrintAddInfo.json"
            If System.IO.File.Exists(strFilePath2print) Then
                GetFinalAdditionalProductInfoSheets(strFilePath2print)
            End If

            GetDalvavanProducts()

            If System.IO.File.Exists(strFilePath2print) Then
                Kill(strFilePath2print)
            End If

            ' CDate converts the date text found by GetDocumentDate using the current culture and
            ' throws if that text cannot be read as a date. The value later anchors the follow-up
            ' date.
            DateOfficalDocument = CDate(GetDocumentDate(str_Language))
            frm.ProgressBar1.Value = 12
            frm.Refresh()
            frm.Label2.Text = "Versuche Betreff zu lesen und generieren"
            frm.Refresh()
            Betreff = GetSubjet(str_Language)
            ' A missing subject is replaced by a hint text, which then also becomes the Gmail
            ' subject and the input to GetDocType.
            If Betreff = "" Then
                Betreff = "Kein Betreff gefunden (bitte Regex Betreff überprüfen) Windows Registry: 2Print/PDF/RegExt_Betreff"
            End If

            ' GetDocType picks the HTML body template: Auftrag reads PathVorlageAuftrag and
            ' Angebot reads PathVorlage, both as UTF-8. Any other result, an empty path or a
            ' missing file leaves Überschrift empty.
            If GetDocType(Betreff) = "Auftrag" Then
                If PathVorlageAuftrag = "" Then
                Else
                    If System.IO.File.Exists(PathVorlageAuftrag) Then
                        Überschrift = System.IO.File.ReadAllText(PathVorlageAuftrag, System.Text.Encoding.UTF8)
                    End If
                End If
            ElseIf GetDocType(Betreff) = "Angebot" Then
                If PathVorlage = "" Then
                Else
                    If System.IO.File.Exists(PathVorlage) Then
                        Überschrift = System.IO.File.ReadAllText(PathVorlage, System.Text.Encoding.UTF8)
                    End If
                End If
            Else
            End If

            frm.Label2.Text = "Versuche Anrede zu lesen und generieren"
            frm.Refresh()
            anrede = GetAnrede(str_Language)
            Zeilenabstand = ""
            ' The second selection covers the last LenghWordSelection2 characters of the document,
            ' and its text is stored in Zeilenabstand.
            app.Selection.End = app.ActiveDocument.Characters.Count
            app.Selection.Start = app.Selection.End - LenghWordSelection2
            frm.Label2.Text = "Versuche Verkäufer zu ermitteln und generieren"
            frm.Refresh()
            Zeilenabstand = app.Selection.Text.ToString()
            ' GetSalesMan is called once per value and returns a map. VerkauferMail goes to
            ' Signatur, VerkauferName to Firmensignatur and VerkauferHandy to Termin, and each
            ' fills its own placeholder below.
            Signatur = GetSalesMan(str_Language).Item("VerkauferMail")
            Firmensignatur = GetSalesMan(str_Language).Item("VerkauferName")
            Termin = GetSalesMan(str_Language).Item("VerkauferHandy")
            app.Selection.Start = 1
            app.Selection.End = 1
            frm.ProgressBar1.Value = 15
            frm.Refresh()
            frm.Label2.Text = "Die Word-Dokument wird als PDF-Dokument ausgegeben"
            frm.Refresh()
            ' Writes the whole document as PDF without opening it afterwards. With
            ' wdExportAllDocument the From and To values of 1 are not used; no bookmarks are
            ' created and the output is not PDF/A.
            app.ActiveDocument.ExportAsFixedFormat(outputFileName, WdExportFormat.wdExportFormatPDF, False, WdExportOptimizeFor.wdExportOptimizeForPrint, WdExportRange.wdExportAllDocument, 1, 1, Microsoft.Office.Interop.Word.WdExportItem.wdExportDocumentContent, False, True, WdExportCreateBookmarks.wdExportCreateNoBookmarks, True, True, False)
            ' Only the reference is released; the Word instance and its document stay open.
            app = Nothing
            frm.ProgressBar1.Value = 55
            frm.Refresh()
            ' Die ausgegebene PDF-Datei als PDF-Template nehmen und hinterlegen
            frm.Label2.Text = "Ausgegebenes PDF-Dokument wird mit Hintergrund versehen"
            frm.Refresh()
            AddWatermarkImage(outputFileName, PathTempBGDocName, Background)
            frm.ProgressBar1.Value = 75
            frm.Refresh()

            frm.Label2.Text = "Lösche temporäres PDF-Dokument"
            frm.Refresh()
            ' Kill removes only the raw export at outputFileName. The background version at
            ' PathTempBGDocName stays in Outputpath, and the upload loop below reads only the
            ' customer's temp folder.
            Kill(outputFileName)
            frm.ProgressBar1.Value = 80
            frm.Refresh()

            ' The salutation becomes the first paragraph after every <body> tag.
            ' CompareMethod.Text makes this replacement, and each placeholder replacement below,
            ' ignore letter case.
            pp = Replace(Überschrift, "<body>", "<body><p>" & anrede & "</p>", , , CompareMethod.Text)
            ' When a seller value is empty, its placeholder is removed rather than left visible in
            ' the mail.
            If Firmensignatur = "" Then
                pp = Replace(pp, VerkauferName_Placeholder, "", , , CompareMethod.Text)
            Else
                pp = Replace(pp, VerkauferName_Placeholder, Firmensignatur, , , CompareMethod.Text)
            End If
            If Termin = "" Then
                pp = Replace(pp, VerkauferHandy_Placeholder, "", , , CompareMethod.Text)
            Else
                pp = Replace(pp, VerkauferHandy_Placeholder, Termin, , , CompareMethod.Text)
            End If
            If Signatur = "" Then
                pp = Replace(pp, VerkauferMail_Placeholder, "", , , CompareMethod.Text)
            Else
                pp = Replace(pp, VerkauferMail_Placeholder, Signatur, , , CompareMethod.Text)
            End If

            ' Removing only the START and END markers keeps the text between them, so the
            ' calculator section appears for UserKalkulant users; for other users the markers stay
            ' in the HTML.
            If UserKalkulant = True Then
                pp = Replace(pp, HTML_Abschnitt_Kalkulant_ENDE, "", , , CompareMethod.Text)
                pp = Replace(pp, HTML_Abschnitt_Kalkulant_START, "", , , CompareMethod.Text)
            End If

            ' The Google Drive section markers are always removed, because this path always sends
            ' a Drive link.
            pp = Replace(pp, HTML_Abschnitt_GoogleDrive_ENDE, "", , , CompareMethod.Text)
            pp = Replace(pp, HTML_Abschnitt_GoogleDrive_START, "", , , CompareMethod.Text)
            pp = Replace(pp, Placeholder_UserUsername, GetSetting("2Print", "GoogleAuth", "User", ""), , , CompareMethod.Text)
            pp = Replace(pp, Placeholder_UserEMailAdresse, GetSetting("2Print", "GoogleAuth", "UserEmail", ""), , , CompareMethod.Text)
            pp = Replace(pp, Placeholder_UserFestnetztelefon, UserFestnetztelefon, , , CompareMethod.Text)
            pp = Replace(pp, Placeholder_UserMobiltelefon, UserMobiltelefon, , , CompareMethod.Text)

            frm.Label2.Text = "Erstelle den Google Drive Ordner ..."
            frm.Refresh()
            frm.ProgressBar1.Value = 85
            frm.Refresh()

            GoogleDriveFolder = "Angebot"
            If GetDocType(Betreff) = "Auftrag" Then
                GoogleDriveFolder = "Auftrag"
            End If
            ' The folder name joins the customer name, the document type and Now in the current
            ' culture's format, so repeated runs for the same customer create separate folders
            ' inside the shared folder whose ID is stored in the settings. The returned value is
            ' passed as the folder to every later Drive call.
            GoogleDrive_x_kundenmail = GoogleDrive_CreateFolder(GoogleDrive_x_kundenname & " - " & GoogleDriveFolder & " - " & Now, GetSetting("2Print", "PDF", "GoogleDriveSharedFolderID", ""))
            ' If GoogleDrive_CreateFolder returns Nothing, the run stops before any mail is
            ' created.
            If GoogleDrive_x_kundenmail Is Nothing Then
                frm.Close()
                Cursor.Current = Cursors.Default
                MsgBox("Der Google Drive Ordner konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
                Exit Sub
            End If
            frm.ProgressBar1.Value = 87
            frm.Refresh()
            ' The folder gets a permission first, and its web view link is read afterwards; that
            ' link replaces the placeholder whose text is stored under Placeholder_GoogleDriveLink
            ' in the settings.
            Dim GoogleDrive_FolderAddPermisson_PermissonID As String = GoogleDrive_FolderAddPermisson(GoogleDrive_x_kundenmail, "")
            Dim GoogleDrive_GETFileWebViewLink_SharingLink As String = GoogleDrive_GETFileWebViewLink(GoogleDrive_x_kundenmail)

            pp = Replace(pp, GetSetting("2Print", "PDF", "Placeholder_GoogleDriveLink"), GoogleDrive_GETFileWebViewLink_SharingLink, , , CompareMethod.Text)

            frm.ProgressBar1.Value = 89
            frm.Label2.Text = "Ermittle den Freigabelink des Ordners ..."
            frm.Refresh()

            frm.ProgressBar1.Value = 91
            frm.Label2.Text = "Erstelle Objekt 'Gmail'"
            frm.Refresh()

            Dim GmailRequestResponce As String = ""
            Dim attachFiles() As String
            ' ReDim to -1 gives a zero-length array, so the draft is created with no attachments,
            ' and the files reach the customer through the Drive folder instead.
            ReDim attachFiles(-1)
            ' All kept recipients, separated by semicolons, go to the draft together with the
            ' subject and the filled HTML body. The JSON response carries the thread ID of the
            ' created message.
            GmailRequestResponce = CreateGoogleGmailEmail(False, angebot_temp_outlookmailadressen, Betreff, pp, attachFiles, "", "", "", "DALVAVAN_Angebote")
            Dim ObJasonObject As JObject = JObject.Parse(GmailRequestResponce)
            Dim GmailDraftMailID As String = ObJasonObject("message").Item("threadId")

            ' Opens the draft in the default browser right after creation, so the user can see it
            ' before the reminder, product sheets and uploads below have finished.
            System.Diagnostics.Process.Start("https://mail.google.com/mail/u/0/#drafts/" & GmailDraftMailID)

            ' GetSetting returns a string that is compared with a number, so the setting must hold
            ' a number; an unset one reads as 0.
            If GetSetting("2Print", "PDF", "OutlookTask", "0") = 0 Then
            Else
                ' A document date in the past is moved to now, so the follow-up is counted from
                ' today at the earliest.
                If DateOfficalDocument < Now Then
                    DateOfficalDocument = Now
                End If

                Dim DaysToRemindInt As Integer = 12
                ' DaysToRemind is used only when it is numeric and strictly between 2 and 30, that
                ' is 3 to 29; otherwise the default of 12 days applies.
                If GetSetting("2Print", "PDF", "DaysToRemind") <> "" And IsNumeric(GetSetting("2Print", "PDF", "DaysToRemind")) Then
                    If GetSetting("2Print", "PDF", "DaysToRemind") > 2 And GetSetting("2Print", "PDF", "DaysToRemind") < 30 Then
                        DaysToRemindInt = GetSetting("2Print", "PDF", "DaysToRemind")
                    End If
                End If

                Dim FollowUpDate As Date = DateAdd("D", DaysToRemindInt, DateOfficalDocument)
                Dim DayName As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("de-DE")
                ' The weekday name is taken in German through the de-DE culture, so the Samstag
                ' and Sonntag checks work whatever the user's UI culture is. A weekend result
                ' moves to Monday: a Monday document date plus 12 days lands on a Saturday, and
                ' adding 14 instead gives the following Monday.
                Dim FollowUpDateDayName As String = DayName.DateTimeFormat.GetDayName(DateAdd("D", DaysToRemindInt, DateOfficalDocument).DayOfWeek)
                If FollowUpDateDayName = "Samstag" Then
                    FollowUpDate = DateAdd("D", DaysToRemindInt + 2, DateOfficalDocument)
                End If
                If FollowUpDateDayName = "Sonntag" Then
                    FollowUpDate = DateAdd("D", DaysToRemindInt + 1, DateOfficalDocument)
                End If

                ' A setting value of 1 selects a Google Calendar event from 11:00 to 12:00 on the
                ' follow-up date; any other value creates a Google Task due that day. Both titles
                ' join the customer name, ReminderDate and the subject with Projekt removed.
                If GetSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", "0") = 1 Then
                    Dim rstResponseStatus As Dictionary(Of String, String) = GoogleAddCalendarEvent(GoogleDrive_x_kundenname & " - " & ReminderDate & " - " & Replace(Betreff, "Projekt ", "", , , CompareMethod.Text) & " nachrufen", Format(FollowUpDate, "yyyy-MM-dd") & "T11:00:00", Format(FollowUpDate, "yyyy-MM-dd") & "T12:00:00", "", "büro")
                    For Each fiKVP1 As KeyValuePair(Of String, String) In rstResponseStatus
                        ' The calendar result reports failure under the key RespStatus, and the
                        ' task result below uses FNStatus. In either case a failure only shows a
                        ' message, and the run continues.
                        If fiKVP1.Key = "RespStatus" And fiKVP1.Value = "Error" Then
                            MsgBox("Der Erinnerungs-Kalender Eintrag konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
                        End If
                    Next
                Else
                    Dim rstResponseStatus As Dictionary(Of String, String) = GoogleAddTask(GoogleDrive_x_kundenname & " - " & ReminderDate & " - " & Replace(Betreff, "Projekt ", "", , , CompareMethod.Text) & " nachrufen", "", Format(FollowUpDate, "yyyy-MM-dd"))
                    For Each fiKVP1 As KeyValuePair(Of String, String) In rstResponseStatus
                        If fiKVP1.Key = "FNStatus" And fiKVP1.Value = "Error" Then
                            MsgBox("Die Aufgabe konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
                        End If
                    Next
                End If

            End If

            frm.ProgressBar1.Value = 93
            frm.Label2.Text = "Ermittle Produkte für Produktinfoblätter ..."
            frm.Refresh()

            ' Each product flag that is True passes the Drive ID stored under that product's key
            ' in the settings to GoogleDrive_FileAddParents, together with the customer folder.
            ' The four GAddDoc flags do the same with their own stored IDs.
            If VET = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "VET", ""), GoogleDrive_x_kundenmail)
            End If
            If BET = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "BET", ""), GoogleDrive_x_kundenmail)
            End If
            If MET = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "MET", ""), GoogleDrive_x_kundenmail)
            End If
            If NEVOS = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "NEVOS", ""), GoogleDrive_x_kundenmail)
            End If
            If VITAS = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "VITAS", ""), GoogleDrive_x_kundenmail)
            End If
            If Opal = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Opal", ""), GoogleDrive_x_kundenmail)
            End If
            If Opal_Alu = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Opal_Alu", ""), GoogleDrive_x_kundenmail)
            End If
            If Topas_Serie = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Topas_Serie", ""), GoogleDrive_x_kundenmail)
            End If
            If Safir_Serie = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Safir_Serie", ""), GoogleDrive_x_kundenmail)
            End If
            If SafirBlue = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "SafirBlue", ""), GoogleDrive_x_kundenmail)
            End If
            If Diamant_Titan = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Diamant_Titan", ""), GoogleDrive_x_kundenmail)
            End If
            If Platin_Serie = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Serie", ""), GoogleDrive_x_kundenmail)
            End If
            If Platin_Blue = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Platin_Blue", ""), GoogleDrive_x_kundenmail)
            End If
            If Rubin = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "Rubin", ""), GoogleDrive_x_kundenmail)
            End If
            If One = True Then
                GoogleDrive_FileAddParents(GetSetting("2Print", "DALVAVAN_Produkte", "One", ""), GoogleDrive_x_kundenmail)
            End If

            If GAddDoc1 = True Then
                GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc1, GoogleDrive_x_kundenmail)
            End If
            If GAddDoc2 = True Then
                GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc2, GoogleDrive_x_kundenmail)
            End If
            If GAddDoc3 = True Then
                GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc3, GoogleDrive_x_kundenmail)
            End If
            If GAddDoc4 = True Then
                GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc4, GoogleDrive_x_kundenmail)
            End If

            frm.ProgressBar1.Value = 95
            frm.Label2.Text = "Lade das erstellte Angebot hoch ..."
            frm.Refresh()
            AnzahlangehaengterDateien = 0
            NewfileName = ""
            ' Every file in the customer's temp folder is uploaded, including the copied
            ' additional document. NewfileName is the part after the last backslash, so
            ' ...\Temp\x\Plan.pdf is uploaded as Plan.pdf, and each upload finishes before the
            ' next one starts.
            For Each files As String In System.IO.Directory.GetFiles(TempDirPDFFiles & _MailEmpfaenger)
                NewfileName = Mid(files, InStrRev(files, "\", , CompareMethod.Text) + 1, 1000)
                Task.Run(Function() UploadFileAsync(files, NewfileName, GoogleDrive_x_kundenmail)).GetAwaiter().GetResult()
                AnzahlangehaengterDateien = AnzahlangehaengterDateien + 1
                frm.Label2.Text = "Füge Anlage " & NewfileName & " hinzu."
                frm.Refresh()
            Next

            ' The draft update runs only after all uploads have returned; any error inside it is
            ' shown there and does not stop the cleanup below.
            Task.Run(Function() Google_UpdateDraftAsync(GmailDraftMailID)).GetAwaiter().GetResult()
            frm.ProgressBar1.Value = 97
            frm.Refresh()
            frm.Label2.Text = "Öffne fertig generiertes E-Mail"
            frm.Refresh()

            frm.Label2.Text = "Fertig"
            frm.Refresh()
            frm.ProgressBar1.Value = 100
            frm.Refresh()
            frm.Close()
            Cursor.Current = Cursors.Default

            ' The per-recipient folder is emptied and then removed, so a later run for the same
            ' address starts without files from this one.
            If System.IO.Directory.Exists(TempDirPDFFiles & _MailEmpfaenger) Then
                For Each foundFile As String In System.IO.Directory.GetFiles(TempDirPDFFiles & _MailEmpfaenger)
                    Kill(foundFile)
                Next
            End If
            If System.IO.Directory.Exists(TempDirPDFFiles & _MailEmpfaenger) Then
                System.IO.Directory.Delete(TempDirPDFFiles & _MailEmpfaenger, True)
            End If

        Else
            MsgBox("Bitte in Optionen mit Google Anmelden!")
        End If
        ' RestoreProducts runs after both the send branch and the sign-in branch, but the Exit Sub
        ' returns above do not reach it.
        RestoreProducts()
    End Sub

    ''' <summary>
    ''' Saves the Gmail draft of the given thread again with its own message once the collected files
    ''' are uploaded: users.drafts.list finds it, users.drafts.get (format raw) reads it and
    ''' users.drafts.update stores it.
    ''' </summary>
    Private Async Function Google_UpdateDraftAsync(ThreadId As String) As Task
        ' Any failure in listing, reading or updating drafts, including a non-success status, ends
        ' in a message box, so the caller's GetResult never receives an exception.
        Try
            ' The first call only checks for the error result; the return value of the second call
            ' is sent as the complete Authorization header.
            If GetAuth_DoGoogleAuthorization() = "error" Then
                MsgBox("Fehler exit")
                Exit Function
            End If
            ' The base URL defaults to the public Google API host and can be overridden in the
            ' settings; the user segment of the path is the stored Google e-mail.
            Dim DraftsUrl As String = GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/gmail/v1/users/" & GetSetting("2Print", "GoogleAuth", "UserEmail", "") & "/drafts"
            Using client As New System.Net.Http.HttpClient
                client.DefaultRequestHeaders.Add("Authorization", GetAuth_DoGoogleAuthorization())
                Dim Drafts As JObject = JObject.Parse(Await client.GetStringAsync(DraftsUrl))
                ' A list without a drafts property, as returned when there are no drafts, is
                ' treated as an empty array. Every draft whose message belongs to ThreadId is
                ' updated, not just the first one.
                For Each Draft As JToken In If(Drafts("drafts"), New JArray())
                    If CStr(Draft("message")("threadId")) = ThreadId Then
                        Dim RawDraft As JObject = JObject.Parse(Await client.GetStringAsync(DraftsUrl & "/" & CStr(Draft("id")) & "?format=raw"))
                        ' The update body reuses the draft ID and the unchanged raw message, keeps
                        ' the thread ID, and is sent by PUT to the same draft.
                        Dim Update As New JObject(New JProperty("id", RawDraft("id")), New JProperty("message", New JObject(New JProperty("raw", RawDraft("message")("raw")), New JProperty("threadId", ThreadId))))
                        Dim Response = Await client.PutAsync(DraftsUrl & "/" & CStr(Draft("id")), New System.Net.Http.StringContent(Update.ToString(), System.Text.Encoding.UTF8, "application/json"))
                        Response.EnsureSuccessStatusCode()
                    End If
                Next
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
End Class
