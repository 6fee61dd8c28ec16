' Adds a ribbon action that turns the Word document open in a running Word instance into a
' customer offer or order shared through Google Drive, plus a Gmail draft linking to it.
' Savebutnosend runs on the UI thread and drives the steps in order. It exports the PDF on
' background threads, reads customer, seller and subject data from the document text, fills an
' HTML mail template, and creates a Drive folder through GoogleDrive_CreateFolder. It then creates
' the draft, optionally adds a reminder, links product sheets and uploads the PDF. Threads are
' joined by polling their ThreadState while pumping window messages, so the progress window stays
' responsive.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports System.Web.HttpUtility
Imports System.Threading
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Google
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Services
Imports Google.Apis.Drive.v3
Imports Google.Apis.Drive.v3.Data
Imports Google.Apis.Sheets.v4
Imports Google.Apis.Sheets.v4.Data

Partial Public Class Ribbon2
    ''' <summary>
    ''' Every early Exit Sub leaves before RestoreProducts, which is reached only at the end of the
    ''' full run; the progress form is closed on most exits but not on the two file checks, where it
    ''' has not been shown yet.
    ''' </summary>
    Private Sub Savebutnosend()

        ' All four conditions must hold (And does not short-circuit, so every setting is read):
        ' logged-in flag "true" in any case, non-empty user email and user name, and the client
        ' secret JSON present under the local AppData folder; otherwise the user is sent to the
        ' options.
        If GetSetting("2Print", "GoogleAuth", "UserLoggedIn", "").ToLower = "true" And GetSetting("2Print", "GoogleAuth", "UserEmail", "") <> "" And GetSetting("2Print", "GoogleAuth", "User", "") <> "" And System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\AppData\Local\BribeZa\2Print\" & "client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json") = True Then
        Else
            MsgBox("Bitte in Optionen mit Google Anmelden!")
            Exit Sub
        End If

        ' This thread is started without IsBackground and is not joined anywhere in this method.
        Dim oGetGoogleDalvavan As New System.Threading.Thread(AddressOf GetDalvavanProduct_GoogleDriveFileIDstr)
        oGetGoogleDalvavan.Start()

        GetDalvavanProducts()
        GetAdditionalProducts()
        Dim DebugTextMemo1 As String = ""
        DebugTextMemo1 &= "VET: " & VET & vbNewLine
        DebugTextMemo1 &= "´BET: " & BET & vbNewLine
        DebugTextMemo1 &= "MET: " & MET & vbNewLine
        DebugTextMemo1 &= "Vitas: " & VITAS & vbNewLine
        DebugTextMemo1 &= "nevos: " & NEVOS & vbNewLine
        DebugTextMemo1 &= "Opal: " & Opal & vbNewLine
        DebugTextMemo1 &= "opal alu: " & Opal_Alu & vbNewLine
        DebugTextMemo1 &= "topas: " & Topas_Serie & vbNewLine
        DebugTextMemo1 &= "safir: " & Safir_Serie & vbNewLine
        DebugTextMemo1 &= "safirblue: " & SafirBlue & vbNewLine
        DebugTextMemo1 &= "rubin: " & Rubin & vbNewLine
        DebugTextMemo1 &= "diamanttitan: " & Diamant_Titan & vbNewLine
        DebugTextMemo1 &= "platin: " & Platin_Serie & vbNewLine
        DebugTextMemo1 &= "platinblue: " & Platin_Blue & vbNewLine
        DebugTextMemo1 &= "one: " & One & vbNewLine
        DebugTextMemo1 &= "oneapp: " & OneApp & vbNewLine

        Dim strMAILadressen As String = Nothing
        Dim TextArea As String = Nothing
        Dim DocumentDate As Date = Nothing
        Dim strSUBJECT As String = "Angebot DALVAVAN Fenster/Haustüren/Innentüren"
        Dim strMailBody As String = ""
        Dim strVerkauferHandy As String = ""
        Dim strVerkauferMail As String = ""
        Dim strVerkauferName As String = ""
        Dim strBodyText As String = ""
        Dim strMailANREDE As String = ""
        ' The progress form is created here but shown only once the export thread is running.
        Dim ausgabe As New PDFAusgabe


        ' Both checks run before the export thread starts, so a missing background file or output
        ' folder ends the method before Word is touched.
        If IO.File.Exists(Background) = False Then
            MessageBox.Show("Kann die Datei " & Background & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub
        End If

        If Directory.Exists(Outputpath) = False Then
            MessageBox.Show("Kann den Ausgabepfad " & Outputpath & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub
        End If

        ausgabe.Label2.Text = "Das Dokument wird als PDF-Datei ausgegeben...."
        ausgabe.Refresh()


        ' ## Start thread
        'Wird als separater Thread gestartet, andernfalls blockiert es die gesamt Ansprechbarkeit 
        Dim tAusgabePDF As New Threading.Thread(Sub() Call ThreadOutputPDF())
        ' As a background thread it does not keep the process alive if Word or the add-in shuts
        ' down during export.
        tAusgabePDF.IsBackground = True
        tAusgabePDF.Start()
        ausgabe.Show()

        ausgabe.ProgressBar1.Maximum = 100
        ausgabe.ProgressBar1.Minimum = 0
        ausgabe.ProgressBar1.Value = 5 + 0
        ausgabe.Refresh()

        Cursor.Current = Cursors.WaitCursor

        ausgabe.Label2.Text = "Erstelle Objekt 'Word.Application'"
        ausgabe.Refresh()
        ' GetObject with only a class name attaches to an already running Word and fails if none
        ' is running; the active document is the one processed.
        Dim Word As Microsoft.Office.Interop.Word.Application = CType(GetObject(, "Word.Application"), Microsoft.Office.Interop.Word.Application)
        Dim strwORDDOCUMENT As String = Word.ActiveDocument.Name
        ' The full document name, extension included, is used: a document "Offer.docx" gives
        ' Outputpath\Offer.docx.pdf here and Outputpath\Offer.docxBG.pdf below.
        Dim strDateistr As String = Outputpath & "\" & strwORDDOCUMENT & ".pdf"
        Dim WordPDFoutputpdfBackgroundIMG As String = Outputpath & "\" & strwORDDOCUMENT & "BG.pdf"

        Dim strSingleMail As String = ""

        ausgabe.ProgressBar1.Value = 5 + 3
        ausgabe.Refresh()

        ausgabe.Label2.Text = "Markiere Text für Auswertung der Textfragmente"
        ausgabe.Refresh()
        ' ## Select Text from Word Document
        Word.Selection.Start = 0
        ' The selection spans every character so Selection.Text yields the whole document, which
        ' all the Get* parsers below read.
        Word.Selection.End = Word.ActiveDocument.Characters.Count

        ausgabe.ProgressBar1.Value = 5 + 5
        ausgabe.Refresh()

        TextArea = Word.Selection.Text.ToString

        ' Answering No closes the progress form and exits, while the export thread already started
        ' keeps running.
        If ConditionsWarning(GetPriceConditions(TextArea)) Then
            If MsgBox("Achtung!" & vbNewLine & vbNewLine & "Der maximale Rabatt wurde überschritten, möchten Sie fortfahren?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, "2Print") = MsgBoxResult.Yes Then
            Else
                ausgabe.Close()
                Exit Sub
            End If
        End If

        strMAILadressen = GetEMailAdresses(TextArea)
        Dim strPhoneMobile As String = GetContactDataPhoneMobile(TextArea)
        Dim strKundenname As String = GetContactDataName(TextArea)


        ' # Prüfen ob E-Mailadressen zu nicht versendbaren Mailadressen gehören
        Dim strMAILadressenNEU As String = ""
        ' An address is kept only if it differs from every ignored address: the counter counts
        ' ignored entries that do not match, so with three ignored entries an address matching one
        ' of them reaches 2, not 3, and is dropped.
        Dim strMAILadressenZeilen() As String = Split(strMAILadressen, ";", -1, CompareMethod.Text)
        Dim IndexOfMailadressen As Long = 0
        For Each strMailzeile As String In strMAILadressenZeilen
            For Each ignoredmail As String In IgnoreMailadresses
                If strMailzeile <> ignoredmail Then
                    IndexOfMailadressen += 1
                End If
            Next
            If IndexOfMailadressen = IgnoreMailadresses.Count Then
                strMAILadressenNEU &= strMailzeile & ";"
            End If
            IndexOfMailadressen = 0
        Next
        If strMAILadressenNEU.EndsWith(";") Then
            strMAILadressenNEU = Mid(strMAILadressenNEU, 1, Len(strMAILadressenNEU) - 1)
        End If
        '# Prüfen eng

        If strMAILadressenNEU = "" Then
            ' The whole-document selection is collapsed again so Word is not left with everything
            ' highlighted.
            Word.Selection.Start = 0
            Word.Selection.End = 0

            ausgabe.Close()

            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Exclamation, "2Print")
            Exit Sub
        End If

        ' Only the first filtered address goes into strSingleMail; the full filtered list is what
        ' the Gmail draft receives.
        Dim arrMailadressen() As String = Split(strMAILadressenNEU, ";", -1, CompareMethod.Text)
        Dim MailadresssenCount As Long = arrMailadressen.Count
        If MailadresssenCount >= 1 Then
            strSingleMail = arrMailadressen(0)
        Else
            strSingleMail = "keine@domain.com"
            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Critical, "2Print Error - Sub AngebviaGoogleDrive_Click")
            Exit Sub
        End If

        DocumentDate = CDate(GetDocumentDate(TextArea))

        ausgabe.ProgressBar1.Value = 5 + 7
        ausgabe.Refresh()

        ausgabe.Label2.Text = "Versuche Betreff zu lesen und generieren"
        ausgabe.Refresh()

        ' When the subject pattern finds nothing, the fallback text names the registry value to
        ' check and still goes out as the subject.
        strSUBJECT = GetSubjet(TextArea)
        If strSUBJECT = "" Then
            strSUBJECT = "Kein Betreff gefunden (bitte Regex Betreff überprüfen) Windows Registry: 2Print/PDF/RegExt_Betreff"
        End If


        ' The template is chosen from the document type derived from the subject; with an unknown
        ' type, an empty path or a missing file, strMailBody stays empty and so does the body
        ' built from it.
        If GetDocType(strSUBJECT) = "Auftrag" Then
            If PathVorlageAuftrag = "" Then
            Else
                If IO.File.Exists(PathVorlageAuftrag) Then
                    strMailBody = IO.File.ReadAllText(PathVorlageAuftrag, Encoding.UTF8)
                End If
            End If
        ElseIf GetDocType(strSUBJECT) = "Angebot" Then
            If PathVorlage = "" Then
            Else
                If IO.File.Exists(PathVorlage) Then
                    strMailBody = IO.File.ReadAllText(PathVorlage, Encoding.UTF8)
                End If
            End If
        Else

        End If

        ausgabe.Label2.Text = "Versuche Anrede zu lesen und generieren"
        ausgabe.Refresh()
        strMailANREDE = GetAnrede(TextArea)

        Dim strSeparateWordSelected As String = ""

        'Auswertung des Verkäufers
        Word.Selection.End = Word.ActiveDocument.Characters.Count
        ' The selection is moved to the last LenghWordSelection2 characters of the document; the
        ' seller data itself is taken from the full text.
        Word.Selection.Start = Word.Selection.End - LenghWordSelection2
        ausgabe.Label2.Text = "Versuche Verkäufer zu ermitteln und generieren"
        ausgabe.Refresh()
        strSeparateWordSelected = Word.Selection.Text.ToString
        ' Each call reads one key from the dictionary GetSalesMan builds from the whole text.
        strVerkauferMail = GetSalesMan(TextArea).Item("VerkauferMail")
        strVerkauferName = GetSalesMan(TextArea).Item("VerkauferName")
        strVerkauferHandy = GetSalesMan(TextArea).Item("VerkauferHandy")

        ' Collapsing the selection to position 1 leaves the cursor near the document start.
        Word.Selection.Start = 1
        Word.Selection.End = 1


        ausgabe.ProgressBar1.Value = 5 + 10
        ausgabe.Refresh()


        ' ## Word-Dokument in PDF konvertieren
        ausgabe.Label2.Text = "Die Word-Dokument wird als PDF-Dokument ausgegeben"
        ausgabe.Refresh()

        ausgabe.ProgressBar1.Value = 5 + 50
        ausgabe.Refresh()

        ' ## Warten in verhindern dass Word den pdf Export nicht fertig stellt und die Datei bereits ins Dateisystem kopiert wird 
        ausgabe.Label2.Text = "Warte darauf dass Microsoft Word die PDF-Ausgabe abschließt..."
        ausgabe.Refresh()
        ' DoEvents keeps the progress window painting while this loop waits; the watermark thread
        ' is started only after the export thread has reached Stopped.
        Do Until tAusgabePDF.ThreadState.HasFlag(Threading.ThreadState.Stopped)
            Application.DoEvents()
        Loop

        ausgabe.Label2.Text = "Ausgegebenes PDF-Dokument wird mit Hintergrund versehen"
        ausgabe.Refresh()

        Dim tAddBackground As New Thread(AddressOf ThreadAddBackgroundWatermark)
        tAddBackground.IsBackground = True
        tAddBackground.Start()

        ausgabe.ProgressBar1.Value = 5 + 70
        ausgabe.Refresh()

        ausgabe.ProgressBar1.Value = 5 + 75
        ausgabe.Refresh()

        ' The salutation becomes the first paragraph right after the body tag; CompareMethod.Text
        ' makes the match case-insensitive, so "<BODY>" is found too.
        strBodyText = Replace(strMailBody, "<body>", "<body><p>" & strMailANREDE & "</p>", 1, -1, CompareMethod.Text)

        ' Each seller placeholder is replaced at every occurrence (count -1, case-insensitive); an
        ' empty value removes the token.
        If strVerkauferName = "" Then
            strBodyText = Replace(strBodyText, VerkauferName_Placeholder, "", 1, -1, CompareMethod.Text)
        Else
            strBodyText = Replace(strBodyText, VerkauferName_Placeholder, strVerkauferName, 1, -1, CompareMethod.Text)
        End If

        If strVerkauferHandy = "" Then
            strBodyText = Replace(strBodyText, VerkauferHandy_Placeholder, "", 1, -1, CompareMethod.Text)
        Else
            strBodyText = Replace(strBodyText, VerkauferHandy_Placeholder, strVerkauferHandy, 1, -1, CompareMethod.Text)
        End If

        If strVerkauferMail = "" Then
            strBodyText = Replace(strBodyText, VerkauferMail_Placeholder, "", 1, -1, CompareMethod.Text)
        Else
            strBodyText = Replace(strBodyText, VerkauferMail_Placeholder, strVerkauferMail, 1, -1, CompareMethod.Text)
        End If

        ' Only for a Kalkulant user are the section markers stripped, leaving the enclosed HTML in
        ' place; for other users the markers stay in the body.
        If UserKalkulant = True Then
            strBodyText = Replace(strBodyText, HTML_Abschnitt_Kalkulant_ENDE, "", 1, -1, CompareMethod.Text)
            strBodyText = Replace(strBodyText, HTML_Abschnitt_Kalkulant_START, "", 1, -1, CompareMethod.Text)
        End If

        ' The Google Drive section markers are always stripped, so the part between them always
        ' stays in the mail.
        strBodyText = Replace(strBodyText, HTML_Abschnitt_GoogleDrive_ENDE, "", 1, -1, CompareMethod.Text)
        strBodyText = Replace(strBodyText, HTML_Abschnitt_GoogleDrive_START, "", 1, -1, CompareMethod.Text)


        ' The user's name and email come from the same GoogleAuth settings the login check at the
        ' top required.
        strBodyText = Replace(strBodyText, Placeholder_UserUsername, GetSetting("2Print", "GoogleAuth", "User", ""), 1, -1, CompareMethod.Text)
        strBodyText = Replace(strBodyText, Placeholder_UserEMailAdresse, GetSetting("2Print", "GoogleAuth", "UserEmail", ""), 1, -1, CompareMethod.Text)
        strBodyText = Replace(strBodyText, Placeholder_UserFestnetztelefon, UserFestnetztelefon, 1, -1, CompareMethod.Text)
        strBodyText = Replace(strBodyText, Placeholder_UserMobiltelefon, UserMobiltelefon, 1, -1, CompareMethod.Text)


        ausgabe.Label2.Text = "Erstelle den Google Drive Ordner ..."
        ausgabe.Refresh()

        ausgabe.ProgressBar1.Value = 5 + 80
        ausgabe.Refresh()

        Dim DocTypeTEXT As String = "Angebot"
        If GetDocType(strSUBJECT) = "Auftrag" Then
            DocTypeTEXT = "Auftrag"
        End If

        ' The folder name carries the current date and time, so each run creates a new folder, for
        ' example "Name - Angebot - " followed by the current date and time; the parent ID comes
        ' from the shared-folder setting.
        Dim strGDriveDirectoryID As String = GoogleDrive_CreateFolder(strKundenname & " - " & DocTypeTEXT & " - " & Now, CStr(GetSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "")))
        ' GoogleDrive_CreateFolder returns Nothing on any failure, and this is the only place the
        ' user hears about it.
        If strGDriveDirectoryID Is Nothing Then
            ausgabe.Close()
            Cursor.Current = Cursors.Default
            MsgBox("Der Google Drive Ordner konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
            Exit Sub
        End If

        ausgabe.ProgressBar1.Value = 5 + 82
        ausgabe.Refresh()

        ' Permissions on the new folder are added before its web view link is fetched and written
        ' into the body.
        Dim strGDriveLinkToAdd As String = GoogleDrive_FolderAddPermisson(strGDriveDirectoryID, "")
        Dim strGDriveLinkToAddA As String = GoogleDrive_GETFileWebViewLink(strGDriveDirectoryID)

        ' The placeholder token itself is read from the settings, so the link lands wherever that
        ' configured token appears in the template.
        strBodyText = Replace(strBodyText, GetSetting("2Print", "PDF", "Placeholder_GoogleDriveLink", ""), strGDriveLinkToAddA, 1, -1, CompareMethod.Text)

        ausgabe.ProgressBar1.Value = 5 + 84
        ausgabe.Label2.Text = "Ermittle den Freigabelink des Ordners ..."
        ausgabe.Refresh()


        ausgabe.Label2.Text = "Warte auf Hintergrund ...."
        ausgabe.Refresh()
        ' The watermark thread must be finished before the draft is created and the watermarked
        ' PDF is uploaded further down.
        Do Until tAddBackground.ThreadState.HasFlag(Threading.ThreadState.Stopped)
            Application.DoEvents()
        Loop

        ausgabe.Label2.Text = "Hintergrund wurde hinzugefügt!"
        ausgabe.Refresh()

        ' Google Gmail Entwurf anlegen
        ausgabe.ProgressBar1.Value = 5 + 86
        ausgabe.Label2.Text = "Erstelle Objekt 'Gmail'"
        ausgabe.Refresh()

        Dim strMailCreateResult As String = ""
        Dim arrGetEMails() As String = New String() {}
        ' All filtered recipient addresses, joined by ";", go into the draft together with the
        ' finished HTML body.
        strMailCreateResult = CreateGoogleGmailEmail(False, strMAILadressenNEU, strSUBJECT, strBodyText, arrGetEMails, "", "",
                                             "", "DALVAVAN_Angebote")

        ' The reply is parsed as JSON, and its message.threadId is put into the Gmail drafts URL
        ' that the default browser opens.
        Dim GMailApi As JObject = JObject.Parse(strMailCreateResult)
        Dim recipientId As String = CStr(GMailApi("message")("threadId"))
        Process.Start("https://mail.google.com/mail/u/0/#drafts/" & recipientId)

        ' This setting must hold a number; a missing value reads as 0. The same applies to the
        ' calendar switch below.
        If CDbl(GetSetting("2Print", "PDF", "OutlookTask", "0")) = 0 Then
            '# Outlook Task Not active
        Else

            ausgabe.Label2.Text = "Erstelle Objekt 'Gmail' - Setze Erinnerung"
            ausgabe.Refresh()
            Dim DocumentDatePLUS As Date
            ' A document date in the past is replaced by now, so the reminder is always counted
            ' from today or later.
            If DocumentDate < Now() Then
                DocumentDate = Now()
            End If

            ' The default of 12 days is replaced only by a numeric setting strictly between 2 and
            ' 30; "45" keeps 12, and "7.6" becomes 8 through CInt rounding.
            Dim intDays As Integer = 12
            If GetSetting("2Print", "PDF", "DaysToRemind", "") <> "" And IsNumeric(GetSetting("2Print", "PDF", "DaysToRemind", "")) Then
                If CDbl(GetSetting("2Print", "PDF", "DaysToRemind", "")) > 2 And CDbl(GetSetting("2Print", "PDF", "DaysToRemind", "")) < 30 Then
                    intDays = CInt(GetSetting("2Print", "PDF", "DaysToRemind", ""))
                End If
            End If

            DocumentDatePLUS = DateAdd(DateInterval.Day, intDays, DocumentDate)

            Dim info As New CultureInfo("de-DE")
            ' The weekday is named in German, so it is compared with "Samstag" and "Sonntag"; a
            ' Saturday moves two days ahead and a Sunday one day, both landing on Monday.
            Dim StrNamePLUSLOOPED As String = info.DateTimeFormat.GetDayName(DateAdd(DateInterval.Day, intDays, DocumentDate).DayOfWeek)
            If StrNamePLUSLOOPED = "Samstag" Then
                ' Worked case: a Monday document plus 12 days falls on a Saturday, so 14 days are
                ' added and the reminder lands on the second Monday.
                DocumentDatePLUS = DateAdd(DateInterval.Day, intDays + 2, DocumentDate)
            End If

            If StrNamePLUSLOOPED = "Sonntag" Then
                DocumentDatePLUS = DateAdd(DateInterval.Day, intDays + 1, DocumentDate)
            End If


            If CDbl(GetSetting("2Print", "PDF", "UseGoogleCalendarInsteadofGoogleTasks", "0")) = CDbl(1) Then
                ausgabe.Label2.Text = "Erstelle Objekt 'Gmail' - Setze Erinnerung/Kalendereintrag"
                ausgabe.Refresh()

                ' The event runs from 11:00 to 12:00 on the reminder day; its title joins customer
                ' name, mobile number, subject without "Projekt " and " nachrufen".
                Dim dictGoogleTaskResponse As Dictionary(Of String, String) = GoogleAddCalendarEvent(strKundenname & " - " & strPhoneMobile & " - " & Replace(strSUBJECT, "Projekt ", "", 1, -1, CompareMethod.Text) & " nachrufen",
                                       Format(DocumentDatePLUS, "yyyy-MM-dd") & "T11:00:00",
                                       Format(DocumentDatePLUS, "yyyy-MM-dd") & "T12:00:00", "", "büro")

                For Each kvp As KeyValuePair(Of String, String) In dictGoogleTaskResponse
                    ' Calendar failures are reported through the "RespStatus" key, while the task
                    ' branch below checks "FNStatus"; a failure only shows a message and the run
                    ' goes on.
                    If kvp.Key = "RespStatus" And kvp.Value = "Error" Then
                        MsgBox("Der Erinnerungs-Kalender Eintrag konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
                    End If
                Next
            Else

                Dim dictGoogleTaskResponse As Dictionary(Of String, String) = GoogleAddTask(strKundenname & " - " & strPhoneMobile & " - " & Replace(strSUBJECT, "Projekt ", "", 1, -1, CompareMethod.Text) & " nachrufen", "", Format(DocumentDatePLUS, "yyyy-MM-dd"))


                For Each kvp As KeyValuePair(Of String, String) In dictGoogleTaskResponse
                    If kvp.Key = "FNStatus" And kvp.Value = "Error" Then
                        MsgBox("Die Aufgabe konnte nicht erstellt werden", MsgBoxStyle.Exclamation, "2Print")
                    End If
                Next

            End If

        End If


        ' Progress values are written as 5 plus a step, so the final 5 + 95 reaches the maximum of
        ' 100.
        ausgabe.ProgressBar1.Value = 5 + 88

        ' Each product or extra document whose flag is True gets the new folder added as a parent,
        ' so the existing Drive file also appears inside the customer folder without being copied.
        ausgabe.Label2.Text = "Ermittle Produkte für Produktinfoblätter ..."
        ausgabe.Refresh()

        ' Google Service Objekte erstellen und Dateirechte verteilen
        If VET = True Then
            GoogleDrive_FileAddParents(VET_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If BET = True Then
            GoogleDrive_FileAddParents(BET_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If MET = True Then
            GoogleDrive_FileAddParents(MET_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If NEVOS = True Then
            GoogleDrive_FileAddParents(NEVOS_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If VITAS = True Then
            GoogleDrive_FileAddParents(VITAS_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Opal = True Then
            GoogleDrive_FileAddParents(Opal_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Opal_Alu = True Then
            GoogleDrive_FileAddParents(Opal_Alu_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Topas_Serie = True Then
            GoogleDrive_FileAddParents(Topas_Serie_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Safir_Serie = True Then
            GoogleDrive_FileAddParents(Safir_Serie_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If SafirBlue = True Then
            GoogleDrive_FileAddParents(SafirBlue_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Diamant_Titan = True Then
            GoogleDrive_FileAddParents(Diamant_Titan_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Platin_Serie = True Then
            GoogleDrive_FileAddParents(Platin_Serie_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Platin_Blue = True Then
            GoogleDrive_FileAddParents(Platin_Blue_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If Rubin = True Then
            GoogleDrive_FileAddParents(Rubin_GoogleFileIDstr, strGDriveDirectoryID)
        End If
        If One = True Then
            GoogleDrive_FileAddParents(One_GoogleFileIDstr, strGDriveDirectoryID)
        End If

        If GAddDoc1 = True Then
            GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc1, strGDriveDirectoryID)
        End If
        If GAddDoc2 = True Then
            GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc2, strGDriveDirectoryID)
        End If
        If GAddDoc3 = True Then
            GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc3, strGDriveDirectoryID)
        End If
        If GAddDoc4 = True Then
            GoogleDrive_FileAddParents(GoogleDriveAddAdditionalDoc4, strGDriveDirectoryID)
        End If


        ausgabe.ProgressBar1.Value = 5 + 90

        ausgabe.Label2.Text = "Lade das erstellte Angebot hoch ..."
        ausgabe.Refresh()

        ' The upload runs on the thread pool and is waited on synchronously, so the UI thread
        ' blocks until the watermarked BG.pdf is uploaded; running it through Task.Run keeps the
        ' awaited continuation off the blocked UI context.
        Task.Run(Async Function()
                     Await UploadFileAsync(WordPDFoutputpdfBackgroundIMG, strKundenname, strGDriveDirectoryID)
                 End Function).GetAwaiter().GetResult()

        ausgabe.ProgressBar1.Value = 5 + 92
        ausgabe.Refresh()

        ausgabe.Label2.Text = "Öffne fertig generiertes E-Mail"
        ausgabe.Refresh()

        ' Kill pdf-file
        ausgabe.Label2.Text = "Lösche temporäres PDF-Dokument"
        ausgabe.Refresh()
        ' Only the plain export is deleted; the BG.pdf file that was uploaded is not removed by
        ' this method.
        Kill(strDateistr)

        ausgabe.Label2.Text = "Fertig"
        ausgabe.Refresh()

        ausgabe.ProgressBar1.Value = 5 + 95
        ausgabe.Refresh()

        ausgabe.Close()

        Cursor.Current = Cursors.Default

        ' Reached only after every step above has succeeded.
        RestoreProducts()

        End Sub

    ''' <summary>
    ''' Creates a Drive folder through a raw REST POST and returns the new folder's ID, or Nothing
    ''' if any step fails.
    ''' </summary>
    Public Function GoogleDrive_CreateFolder(Name As String, Optional Parents As String = "") As String
        ' Any error jumps to ErrHandler and leaves through ExitHere, so the function returns Nothing without a
        ' message; the callers report it.
        On Error GoTo ErrHandler

        ' The API base URL can be overridden in the settings and defaults to the public Google
        ' APIs host.
        Dim httpWebRequest1 As WebRequest = WebRequest.Create(GetSetting("2Print", "GoogleAuth", "ApiBaseUrl", "https://www.googleapis.com") & "/drive/v3/files")
        ' JsonConvert.ToString quotes and escapes the name, so quotes or backslashes in a customer
        ' name keep the JSON valid; Parents is inserted as-is between quotes and so must be a bare
        ' folder ID.
        Dim body As String = "{""name"":" & JsonConvert.ToString(Name) & ",""mimeType"":""application/vnd.google-apps.folder"",""parents"":[""" & Parents & """]}"
        Dim bodyBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(body)

        httpWebRequest1.Method = "POST"
        httpWebRequest1.ContentType = "application/json"
        ' The bearer value comes from GetAuth_DoGoogleAuthorization on every call.
        httpWebRequest1.Headers.Add(HttpRequestHeader.Authorization, GetAuth_DoGoogleAuthorization())
        ' The length is the UTF-8 byte count, not the character count: "Müller" has 6 characters
        ' but 7 bytes.
        httpWebRequest1.ContentLength = bodyBytes.Length

        Dim newStream As Stream = httpWebRequest1.GetRequestStream()
        newStream.Write(bodyBytes, 0, bodyBytes.Length)
        newStream.Close()

        ' A non-success HTTP status throws a WebException here, which the error handler catches.
        Dim response1 As WebResponse = httpWebRequest1.GetResponse()

        newStream = response1.GetResponseStream()
        Dim sr As New StreamReader(newStream)
        Dim result As String = sr.ReadToEnd()

        Dim JsonResult As JObject = JObject.Parse(result)

        sr.Close()
        newStream.Close()
        response1.Close()
        ' Only the "id" field of the returned file resource is used; it is what callers pass on as
        ' the parent for permissions, links and product files.
        Return CStr(JsonResult("id"))

ExitHere:
        Exit Function
ErrHandler:
        ' An error status or a reply that does not parse leaves its response open; it is closed here.
        TryCast(Err.GetException(), WebException)?.Response?.Close()
        response1?.Close()
        Resume ExitHere
    End Function


End Class
