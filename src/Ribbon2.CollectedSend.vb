' Builds a customer email from the document open in the running Word instance. It reads the
' leading text of the active document and derives the recipient addresses, subject, salutation,
' send date and salesperson data from it. It exports the document to PDF and passes that PDF with
' the background file to AddWatermarkImage, which writes a second PDF that is attached.
' Attachments are collected in a temp folder named after the first customer address that is not
' ignored, and that folder is emptied and removed at the end. Stored Google login settings choose
' between a Gmail draft, with an optional Google calendar event or task as a callback reminder,
' and a displayed Outlook mail, with an optional appointment.
Imports Microsoft.Office.Tools.Ribbon
Imports System.Windows.Forms
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.Text
Imports Newtonsoft.Json
Imports System.Net.Mail

Partial Public Class Ribbon2
    Inherits RibbonBase

    ''' <summary>
    ''' Runs the whole send flow. Nothing happens except an error box unless the Background file and
    ''' the Outputpath directory both exist. After that, every step runs in one Try, so any
    ''' exception, including a missing running Word instance, closes the progress window, restores
    ''' the cursor and shows the exception text.
    ''' </summary>
    Private Sub sendcollectmail()
        '###############################
        '#########Get Temp path#########
        Dim PathTemp As String = System.IO.Path.GetTempPath
        '###############################
        '####Gather all basic inputs####
        Dim StrAdrelst As String = Nothing
        ' Holds the leading text of the document, taken from the selection at the start of
        ' processing. All of the Get* parsers read from this text.
        Dim StrDocument As String = Nothing
        ' Holds the first customer address that is not ignored. It doubles as the name of the temp
        ' subfolder where attachments are collected.
        Dim StrAddress As String = Nothing
        Dim frmProgressbar As New PDFAusgabe
        Dim StrAnrede As String = ""
        Dim StrVerkaufer As String = ""
        Dim StrVerkauferMail As String = ""
        Dim StrVerkauferHandy As String = ""
        Dim StrVerkauferName As String = ""

        ' Stays at its default value unless GetDocumentDate sets it. The Outlook branch only uses
        ' it for deferred delivery when it is not the default.
        Dim MessageDate As DateTime
        Dim strBetreffPDF As String = "Angebot DALVAVAN Fenster/Haustüren/Innentüren"
        Dim StrBody As String = ""
        Dim StBodylAngebot As String = ""
        '###############################
        '###############################
        '##Abort if Background is missing
        If Not File.Exists(Background) Then
            MessageBox.Show("Kann die Datei " & Background & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        ElseIf Not Directory.Exists(Outputpath) Then
            MessageBox.Show("Kann den Ausgabepfad " & Outputpath & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        Else
            Try
                frmProgressbar.Show()
                frmProgressbar.ProgressBar1.Maximum = 100
                frmProgressbar.ProgressBar1.Minimum = 0
                frmProgressbar.ProgressBar1.Value = 5
                frmProgressbar.Refresh()
                Cursor.Current = Cursors.WaitCursor

                '### Creat Word obejct
                frmProgressbar.Label2.Text = "Erstelle Objekt 'Word.Application'"
                frmProgressbar.Refresh()
                ' Attaches to an already running Word instance rather than starting one. If none
                ' is running, GetObject throws and the Catch block reports the error.
                Dim oWord = CType(GetObject(, "Word.Application"), Microsoft.Office.Interop.Word.Application)
                Dim StrFilename = oWord.ActiveDocument.Name
                ' The output names keep the document's extension. For example, "Offer.docx" gives
                ' "Offer.docx.pdf" for the plain export and "Offer.docxBG.pdf" for the version
                ' with the background.
                Dim StrTmpFilePDF = Outputpath & "\" & StrFilename & ".pdf"
                Dim StrTmpFilePDFwithBG = Outputpath & "\" & StrFilename & "BG.pdf"

                frmProgressbar.ProgressBar1.Value = 8
                frmProgressbar.Refresh()
                frmProgressbar.Label2.Text = "Markiere Text für Auswertung der Textfragmente"
                frmProgressbar.Refresh()
                '### Auswahl des Angebots-Textes
                oWord.Selection.Start = 0
                ' Selects the first LenghWordSelection1 characters of the document. Only this
                ' leading text is parsed for addresses, subject, date, salutation and salesperson.
                oWord.Selection.End = LenghWordSelection1
                frmProgressbar.ProgressBar1.Value = 10
                frmProgressbar.Refresh()
                StrDocument = oWord.Selection.Text.ToString

                ' Asks for confirmation when the price conditions parsed from the text trigger
                ' ConditionsWarning. The default button is No, and choosing it closes the progress
                ' window and ends the sub before anything is exported.
                If ConditionsWarning(GetPriceConditions(StrDocument)) Then
                    ' Yes just falls through and the flow continues unchanged.
                    If MsgBox("Achtung!" & vbNewLine & vbNewLine & "Der maximale Rabatt wurde überschritten, möchten Sie fortfahren?", vbCritical + vbYesNo + vbDefaultButton2, "2Print") = vbYes Then

                    Else
                        frmProgressbar.Close()
                        Exit Sub
                    End If
                End If

                '### Get Maileadressen from Angersstring 
                StrAdrelst = GetEMailAdresses(StrDocument)
                Dim Telnummer As String = GetContactDataPhoneMobile(StrDocument)
                Dim KundeName As String = GetContactDataName(StrDocument)
                Dim strAdreLstClear As String = "" ' Variable to hold the maileadresse 

                ' Maileadresse für die Error-Message zusammensetzen 
                Dim ExludeMailAdresses() As String = Split(StrAdrelst, ";", -1, CompareMethod.Text)
                Dim MailAdressesCount As Long = 0

                '#### Exclude Addresses from Text
                For Each CollectedMailAdress As String In ExludeMailAdresses
                    For Each IgnoreMailAdress As String In IgnoreMailadresses

                        If CollectedMailAdress <> IgnoreMailAdress Then
                            MailAdressesCount = MailAdressesCount + 1
                        Else
                            ' do nothing if there is nothing append to address srting
                        End If


                    Next
                    If MailAdressesCount = IgnoreMailadresses.Count Then
                        strAdreLstClear = strAdreLstClear & CollectedMailAdress & ";"
                    End If
                    ' Resets the counter so that each collected address is judged on its own.
                    MailAdressesCount = 0
                Next

                ' Removes the single trailing separator that the loop appends after the last kept
                ' address.
                If strAdreLstClear.EndsWith(";") Then
                    strAdreLstClear = Mid(strAdreLstClear, 1, Len(strAdreLstClear) - 1)
                End If
                ' Stops when every address was filtered out or none was found. The selection is
                ' collapsed first, so the document is not left with the parsed text highlighted.
                If strAdreLstClear = "" Then
                    oWord.Selection.Start = 0
                    oWord.Selection.End = 0
                    frmProgressbar.Close()
                    MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", vbExclamation + vbOKOnly, "2Print")
                    Exit Sub
                End If

                '### Use the first customer mail address as folder name
                Dim ClearMailAdresses() As String = Split(strAdreLstClear, ";", -1, CompareMethod.Text)
                Dim ClearMailAdressesCount As Long = ClearMailAdresses.Count
                If ClearMailAdressesCount >= 1 Then
                    StrAddress = ClearMailAdresses(0)
                Else
                    StrAddress = "keine@domain.com"
                    MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", vbCritical + vbOKOnly, "2Print Error - Sub Button5_Click")
                    Exit Sub
                End If

                'Check if directory as mail adress exisits and create if necessary
                If Not Directory.Exists(PathTemp & StrAddress) Then
                    System.IO.Directory.CreateDirectory(PathTemp & StrAddress)
                End If

                '### Remove the clconst Spy file if exists 
                Dim spyFilePath As String = PathTemp & StrAddress & "\2PrintAddInfo.json"
                If File.Exists(spyFilePath) = True Then
                    Kill(spyFilePath)
                End If

                ' Attach AdditionalDoc if available
                If (Date.Today >= AdditionalDocument_StartDate And Date.Today <= AdditionalDocument_EndDate) Then

                    If AdditionalDoc = "" Then

                    Else
                        If File.Exists(AdditionalDoc) Then
                            File.Copy(AdditionalDoc, PathTemp & StrAddress & "\" & Mid(AdditionalDoc, InStrRev(AdditionalDoc, "\", -1, CompareMethod.Text), 1000), True)
                        End If
                    End If
                End If

                '### Get date from angerbotstextsrtring
                MessageDate = GetDocumentDate(StrDocument)

                '########################
                '### Build E-Mail BODY
                '########################
                frmProgressbar.ProgressBar1.Value = 12
                frmProgressbar.Refresh()
                frmProgressbar.Label2.Text = "Versuche Betreff zu lesen und generieren"
                frmProgressbar.Refresh()
                '### Get Angebot-Text Enfwurfstypes
                strBetreffPDF = GetSubjet(StrDocument)
                If strBetreffPDF = "" Then
                    strBetreffPDF = "Kein Betreff gefunden (bitte Regex Betreff überprüfen) Windows Registry: 2Print/PDF/RegExt_Betreff"
                End If
                '### Build subject from txt in the begining of the doc
                If GetDocType(strBetreffPDF) = "Auftrag" Then

                    If PathVorlageAuftrag = "" Then

                    Else
                        If File.Exists(PathVorlageAuftrag) Then
                            StBodylAngebot = File.ReadAllText(PathVorlageAuftrag, Encoding.UTF8)
                        End If
                    End If
                ElseIf GetDocType(strBetreffPDF) = "Angebot" Then
                    If PathVorlage = "" Then

                    Else
                        If File.Exists(PathVorlage) Then
                            StBodylAngebot = File.ReadAllText(PathVorlage, Encoding.UTF8)
                        End If
                    End If
                Else
                End If

                ' ### Get Anrerde from StrDocument 
                frmProgressbar.Label2.Text = "Versuche Anrede zu lesen und generieren"
                frmProgressbar.Refresh()
                StrAnrede = GetAnrede(StrDocument)

                ' Get verkäufer via sttictValue and StrDocument - Covers every salesman except the ones where no sign is letter 
                Dim StrVerkauferSection As String = ""
                ' Selects the end of the document, up to its last 31000 characters, as the
                ' salesperson section.
                oWord.Selection.End = oWord.ActiveDocument.Characters.Count
                oWord.Selection.Start = oWord.Selection.End - 31000
                frmProgressbar.Label2.Text = "Versuche Verkäufer zu ermitteln und generieren"
                frmProgressbar.Refresh()
                StrVerkauferSection = oWord.Selection.Text.ToString
                ' GetSalesMan is called once per field, and each call reads a single key from the
                ' result it returns for the same document text.
                StrVerkauferMail = GetSalesMan(StrDocument).Item("VerkauferMail")
                StrVerkauferName = GetSalesMan(StrDocument).Item("VerkauferName")
                StrVerkauferHandy = GetSalesMan(StrDocument).Item("VerkauferHandy")

                ' Collapses the selection before the export, so no text remains selected.
                oWord.Selection.Start = 1
                oWord.Selection.End = 1
                frmProgressbar.ProgressBar1.Value = 15
                frmProgressbar.Refresh()
                frmProgressbar.Label2.Text = "Die Word-Dokument wird als PDF-Dokument ausgegeben"
                frmProgressbar.Refresh()
                '### Start PDF export and export active worddocument as PDF
                oWord.ActiveDocument.ExportAsFixedFormat(OutputFileName:=StrTmpFilePDF, ExportFormat:=17)

                ' ############ GARBE COLLECTOR
                oWord = Nothing
                frmProgressbar.ProgressBar1.Value = 55
                frmProgressbar.Refresh()
                '#### Add Watermark image
                frmProgressbar.Label2.Text = "Ausgegebenes PDF-Dokument wird mit Hintergrund versehen"
                frmProgressbar.Refresh()
                ' Produces the PDF with the background from the plain export. Only this second
                ' file is attached, which is why the plain export can be deleted next.
                AddWatermarkImage(StrTmpFilePDF, StrTmpFilePDFwithBG, Background)
                frmProgressbar.ProgressBar1.Value = 75
                frmProgressbar.Refresh()
                frmProgressbar.Label2.Text = "Lösche temporäres PDF-Dokument"
                frmProgressbar.Refresh()
                ' #### Löscht das unbenutzte temporäre PDF Dokument 
                Kill(StrTmpFilePDF)
                frmProgressbar.ProgressBar1.Value = 80
                frmProgressbar.Refresh()

                ' Add vorlage-text
                StrBody = Replace(StBodylAngebot, "<body>", "<body><p>" & StrAnrede & "</p>", 1, -1, vbTextCompare)

                ' An empty value replaces the placeholder with nothing, so no raw placeholder text
                ' is left in the sent body.
                If StrVerkauferName = "" Then
                    StrBody = Replace(StrBody, VerkauferName_Placeholder, "", 1, -1, vbTextCompare)
                Else
                    StrBody = Replace(StrBody, VerkauferName_Placeholder, StrVerkauferName, 1, -1, vbTextCompare)
                End If
                If StrVerkauferHandy = "" Then
                    StrBody = Replace(StrBody, VerkauferHandy_Placeholder, "", 1, -1, vbTextCompare)
                Else
                    StrBody = Replace(StrBody, VerkauferHandy_Placeholder, StrVerkauferHandy, 1, -1, vbTextCompare)
                End If

                ' ### change placeholder texts
                If StrVerkauferMail = "" Then
                    StrBody = Replace(StrBody, VerkauferMail_Placeholder, "", 1, -1, vbTextCompare)
                Else
                    StrBody = Replace(StrBody, VerkauferMail_Placeholder, StrVerkauferMail, 1, -1, vbTextCompare)
                End If

                ' For calculating users, only the start and end markers of that HTML section are
                ' removed, and the content between them stays in the body. For other users the
                ' markers stay in the body unchanged.
                If UserKalkulant Then
                    StrBody = Replace(StrBody, HTML_Abschnitt_Kalkulant_ENDE, "", 1, -1, vbTextCompare)
                    StrBody = Replace(StrBody, HTML_Abschnitt_Kalkulant_START, "", 1, -1, vbTextCompare)
                End If

                ' Treats the user as logged in to Google only when the stored flag is "true" in
                ' any case, the stored user and email are both non-empty, and the client-secret
                ' JSON exists in the user's local app-data folder. In that case the Google
                ' identity fills the user placeholders; otherwise the stored user values do.
                If GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "").ToLower = "true" And GetSetting("2Print", "GoogleAuth", "UserEmail", "") <> "" And GetSetting("2Print", "GoogleAuth", "User", "") <> "" And File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json") Then
                    StrBody = Replace(StrBody, Placeholder_UserUsername, GetSetting("2Print", "GoogleAuth", "User", ""), 1, -1, vbTextCompare)
                    StrBody = Replace(StrBody, Placeholder_UserEMailAdresse, GetSetting("2Print", "GoogleAuth", "UserEmail", ""), 1, -1, vbTextCompare)
                Else
                    StrBody = Replace(StrBody, Placeholder_UserUsername, UserUsername, 1, -1, vbTextCompare)
                    StrBody = Replace(StrBody, Placeholder_UserEMailAdresse, UserEMailAdresse, 1, -1, vbTextCompare)
                End If
                StrBody = Replace(StrBody, Placeholder_UserFestnetztelefon, UserFestnetztelefon, 1, -1, vbTextCompare)
                StrBody = Replace(StrBody, Placeholder_UserMobiltelefon, UserMobiltelefon, 1, -1, vbTextCompare)
                '########################
                '#########
                '########################
                '### If condition to see if GOOGLE or OUTLOOK is used 
                If GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "").ToLower = "true" And GetSetting("2Print", "GoogleAuth", "UserEmail", "") <> "" And GetSetting("2Print", "GoogleAuth", "User", "") <> "" And File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json") Then
                    frmProgressbar.Label2.Text = "Erstelle Objekt 'Gmail'"
                    frmProgressbar.Refresh()
                    '########################
                    '### Get attachments
                    '########################
                    Dim GmailJouson As String = ""
                    ' Index 0 is reserved for the PDF with the background, so the files from the
                    ' staging folder start at index 1.
                    Dim attachmentsCounter As Long = 1
                    Dim attachmentsCounterCount As Long = Directory.GetFiles(PathTemp & StrAddress).Count
                    ' A VB array bound is the upper index, so this array has one more slot than
                    ' there are staged files, which makes room for the PDF at index 0.
                    Dim attachmentsArray(attachmentsCounterCount) As String
                    attachmentsArray(0) = StrTmpFilePDFwithBG
                    For Each staccount As String In Directory.GetFiles(PathTemp & StrAddress)
                        ' Compares only the file name, the text after the last backslash, against
                        ' the info JSON name so that file is not attached.
                        If Mid(staccount, InStrRev(staccount, "\", -1, CompareMethod.Text) + 1, 1000) = "2PrintAddInfo.json" Then

                        Else
                            attachmentsArray(attachmentsCounter) = staccount
                            attachmentsCounter = attachmentsCounter + 1
                            frmProgressbar.Label2.Text = "Füge Anlagen " & staccount.ToString & " hinzu."
                            frmProgressbar.Refresh()
                        End If
                    Next
                    '### Draft a new Email and store json string in variable
                    GmailJouson = CreateGoogleGmailEmail(False, strAdreLstClear, strBetreffPDF, StrBody, attachmentsArray, "", "", "", "DALVAVAN_Angebote")
                    '### Parse string as JSON 
                    Dim objectFromJson As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(GmailJouson)
                    '### Select the threadid 
                    Dim GoogleEmailTheardid As String = objectFromJson("message")("threadId")
                    '### Open the Gmail draft
                    Process.Start("https://mail.google.com/mail/u/0/#drafts/" & GoogleEmailTheardid)

                    '########################
                    '## Get Outlook task remiand value and create task on demand
                    '########################
                    If GetSetting("2Print", "PDF", "OutlookTask", "0") = 0 Then

                    Else
                        '### Use actual datetime if the calculated datime already expired
                        If MessageDate < Now() Then
                            MessageDate = Now()
                        End If
                        '### Checks for valid Remind value > 2 days and < 30 days 
                        Dim DaysToRemind As Integer = 12
                        ' Accepts a stored day count only when it is numeric and strictly between
                        ' 2 and 30, so 3 to 29. Any other value keeps the default of 12 days.
                        If GetSetting("2Print", "PDF", "DaysToRemind", "") <> "" And IsNumeric(GetSetting("2Print", "PDF", "DaysToRemind", "")) Then
                            If GetSetting("2Print", "PDF", "DaysToRemind", "") > 2 And GetSetting("2Print", "PDF", "DaysToRemind", "") < 30 Then
                                DaysToRemind = GetSetting("2Print", "PDF", "DaysToRemind", "")
                            End If
                        End If
                        '### Calculating the new date 
                        Dim NewCalendarDate As Date = DateAdd(DateInterval.Day, DaysToRemind, MessageDate)

                        '### Create Dayofweek name
                        Dim DayofWeekName As String = New CultureInfo("de-DE").DateTimeFormat.GetDayName(DateAdd(DateInterval.Day, DaysToRemind, MessageDate).DayOfWeek)
                        '### Add 2 days to Saturday if needed
                        If DayofWeekName = "Samstag" Then
                            NewCalendarDate = DateAdd(DateInterval.Day, DaysToRemind + 2, MessageDate)
                        End If
                        If DayofWeekName = "Sonntag" Then
                            NewCalendarDate = DateAdd(DateInterval.Day, DaysToRemind + 1, MessageDate)
                        End If

                        ' ############################
                        ' ############################

                        '### Checks if Remaind event should be google Calender or Google Tasks
                        If GetSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", "0") = 1 Then
                            Dim RespData As Dictionary(Of String, String) = GoogleAddCalendarEvent(KundeName & " - " & Telnummer & " - " & Replace(strBetreffPDF, "Projekt ", "", 1, -1, vbTextCompare) & " nachrufen", Format(NewCalendarDate, "yyyy-MM-dd") & "T11:00:00", Format(NewCalendarDate, "yyyy-MM-dd") & "T12:00:00", "", "büro")
                            For Each RespItem As KeyValuePair(Of String, String) In RespData
                                ' The calendar helper reports failure through the RespStatus key.
                                If RespItem.Key = "RespStatus" And RespItem.Value = "Error" Then
                                    MsgBox("Der Erinnerungs-Kalender Eintrag konnte nicht erstellt werden", vbExclamation + vbOKOnly, "2Print")
                                End If
                            Next
                        Else
                            ' Task
                            Dim RespData As Dictionary(Of String, String) = GoogleAddTask(KundeName & " - " & Telnummer & " - " & Replace(strBetreffPDF, "Projekt ", "", 1, -1, vbTextCompare) & " nachrufen", "", Format(NewCalendarDate, "yyyy-MM-dd"))
                            For Each RespItem As KeyValuePair(Of String, String) In RespData
                                ' The task helper reports failure through the FNStatus key, which
                                ' differs from the calendar helper's key.
                                If RespItem.Key = "FNStatus" And RespItem.Value = "Error" Then
                                    MsgBox("Die Aufgabe konnte nicht erstellt werden", vbExclamation + vbOKOnly, "2Print")
                                End If
                            Next
                        End If
                    End If
                Else
                    'else to google email 
                    '########################
                    '### Get attachments
                    '########################

                    frmProgressbar.Label2.Text = "Erstelle Objekt 'Microsoft Outlook Application'"
                    frmProgressbar.Refresh()
                    ' ### Define oOutlook Objekts 
                    Dim myMail As Microsoft.Office.Interop.Outlook.MailItem
                    Dim outlookTask As Microsoft.Office.Interop.Outlook.AppointmentItem
                    ' Creates a new Outlook application object rather than attaching to a running
                    ' one.
                    Dim oOutlook = New Microsoft.Office.Interop.Outlook.Application()
                    myMail = DirectCast(oOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)
                    With myMail
                        ' Format E-Mailadresses for exportet recipients  
                        If strAdreLstClear = "" Then
                            .To = ""
                        Else
                            .To = strAdreLstClear
                        End If
                        .Categories = "DALVAVAN_Angebote"
                        .Attachments.Add(StrTmpFilePDFwithBG)

                        frmProgressbar.Label2.Text = "Füge Anlagen hinzu..."
                        frmProgressbar.Refresh()
                        ' Takes the text before the first semicolon. Since the list was built in
                        ' order, this is the same first address that named the staging folder.
                        If InStr(strAdreLstClear, ";", CompareMethod.Text) > 0 Then
                            StrAddress = Mid(strAdreLstClear, 1, InStr(strAdreLstClear, ";", CompareMethod.Text) - 1)
                        End If

                        ' Attaches every staged file except the info JSON. This includes the
                        ' additional document when it was copied in.
                        If Directory.Exists(PathTemp & StrAddress) Then
                            For Each staccount As String In Directory.GetFiles(PathTemp & StrAddress)
                                If Mid(staccount, InStrRev(staccount, "\", -1, CompareMethod.Text) + 1, 1000) = "2PrintAddInfo.json" Then

                                Else
                                    .Attachments.Add(staccount)
                                    frmProgressbar.Label2.Text = "Füge Anlage " & staccount.ToString & " hinzu."
                                    frmProgressbar.Refresh()
                                End If
                            Next
                        End If


                        .Subject = strBetreffPDF
                        .BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
                        frmProgressbar.Label2.Text = "Editiere E-Mail Body"
                        frmProgressbar.Refresh()
                        .HTMLBody = StrBody
                        frmProgressbar.ProgressBar1.Value = 90
                        frmProgressbar.Refresh()
                        ' Define E-Mail VERSAND Zeitpunkt und safe Zielordner 
                        If MessageDate = Nothing Then
                        Else
                            .DeferredDeliveryTime = MessageDate
                        End If

                        '########################
                        '### Create Outlook Task and Calander entry
                        '########################

                        ' ############################
                        ' ### HERE CALANDER TASK  
                        If OutlookTaskRemind Then
                            outlookTask = DirectCast(oOutlook.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olAppointmentItem), Microsoft.Office.Interop.Outlook.AppointmentItem)
                            frmProgressbar.ProgressBar1.Value = 92
                            frmProgressbar.Refresh()
                            With outlookTask
                                .Subject = StrFilename & " nach-telefonieren."
                                .Start = DateAdd(DateInterval.Day, DaysToRemind, MessageDate) & " 09:00"
                                .End = DateAdd(DateInterval.Day, DaysToRemind, MessageDate) & " 09:10"
                                .ReminderMinutesBeforeStart = 1
                                .Body = ""
                                .Categories = "DALVAVAN_Angebot"
                                .Save()
                            End With
                        End If

                        ' ############################

                        frmProgressbar.ProgressBar1.Value = 95
                        frmProgressbar.Label2.Text = "Öffne fertig generiertes E-Mail"
                        frmProgressbar.Refresh()
                        ' Shows the mail for the user to review. Nothing here sends it.
                        .Display()
                    End With
                    ' ### Clear garbage 
                    oOutlook.ActiveWindow()
                    oOutlook = Nothing
                    myMail = Nothing
                    outlookTask = Nothing
                End If
                frmProgressbar.ProgressBar1.Value = 100
                frmProgressbar.Refresh()
                frmProgressbar.Close()
                Cursor.Current = Cursors.Default
                ' Delete file from Temp directory
                If Directory.Exists(PathTemp & StrAddress) Then
                    For Each staccount As String In Directory.GetFiles(PathTemp & StrAddress)
                        Kill(staccount)
                    Next
                End If


                If Directory.Exists(PathTemp & StrAddress) Then
                    Directory.Delete(PathTemp & StrAddress, True)
                End If


            Catch ex As Exception
                ' On any failure, the progress window is closed, the cursor is reset and the
                ' exception text is shown. Files already written to Outputpath or the temp folder
                ' stay where they are.
                frmProgressbar.Close()
                Cursor.Current = Cursors.Default
                MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            End Try
        End If
    End Sub
End Class
