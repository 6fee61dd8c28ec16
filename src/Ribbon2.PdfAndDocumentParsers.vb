' Turns the active Word document into a PDF with a background image, and pulls fields out of plain
' document text. Save_and_MakePDF exports the document, calls AddWatermarkImage to write a second
' PDF with the image under every page, then deletes the first PDF and can open the second.
' enterOptions shows the options dialog and reloads user settings when a registry flag says they
' changed. The parsing functions find e-mail addresses, salesperson details, document date,
' subject, salutation and product line with regexes or fixed phrases, and each falls back to a
' fixed default when nothing is found. Option Compare Text makes string "=" and InStr
' case-insensitive in this file.
Option Compare Text

Imports System.Text.RegularExpressions
Imports System.IO
Imports iTextSharp
Imports System.Diagnostics
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Any error shows its message and leaves through ExitHere, so the dialog never takes Word down.
    ''' </summary>
    Private Sub enterOptions()
        On Error GoTo ErrHandler

        Dim myTypeOptionen As New Optionen

        ' The flag is cleared before the dialog opens, so a value of 1 afterwards can only come
        ' from changes made during this dialog session.
        SaveSetting("2Print", "Temp", "SettingsChanged", "0")

        ' ShowDialog is modal, so the flag check below runs only after the dialog closes.
        myTypeOptionen.ShowDialog()

        'Einstellungen neu einlesen
        If GetSetting("2Print", "Temp", "SettingsChanged") = 1 Then
            ' Reloading happens only on a changed flag, so cancelling the dialog keeps the
            ' settings already in memory.
            LoadUserSettings()
            System.Windows.Forms.MessageBox.Show("Die Einstellungen wurden neue gelesen, alles Startklar!", "Einstellungen aktualisiert", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly, False)
        End If

        ' Clearing the flag again keeps a later call from reloading for changes it did not see.
        SaveSetting("2Print", "Temp", "SettingsChanged", "0")

ExitHere:
        Exit Sub

ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Resume ExitHere

    End Sub

    ''' <summary>
    ''' Both checks run before Word is touched, so a missing background image or output folder ends
    ''' the action with a message and no files written.
    ''' </summary>
    Private Sub Save_and_MakePDF()

        If Not System.IO.File.Exists(Background) Then

            System.Windows.Forms.MessageBox.Show("Kann die Datei " + Background + " nicht finden!", "Fehler", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub

        End If

        If Not Directory.Exists(Outputpath) Then

            System.Windows.Forms.MessageBox.Show("Kann den Ausgabepfad " + Outputpath + " nicht finden!", "Fehler", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub

        End If

        Try
            Dim wdApp As Microsoft.Office.Interop.Word.Application
            ' GetObject with an empty path attaches to the Word instance that is already running
            ' instead of starting a new one.
            wdApp = GetObject(, "Word.Application")

            Dim myDocumentName As String = wdApp.ActiveDocument.Name

            ' Name includes the extension, so "Offer.docx" gives "Offer.docx.pdf" for the plain
            ' export and "Offer.docxBG.pdf" for the stamped result, both in Outputpath.
            Dim myOutputFileName As String = Outputpath + "\" + myDocumentName + ".pdf"
            Dim myOutputFileNameBG As String = Outputpath + "\" + myDocumentName + "BG.pdf"
            Dim myaddin As Microsoft.Office.Interop.Word.AddIn

            ' The add-in names go only to the debug output and have no effect on the export.
            For Each myaddin In wdApp.AddIns
                Debug.Print(myaddin.Name.ToString)
            Next

            With wdApp.ActiveDocument
                ' Exports the whole document as a print-optimised PDF without document properties
                ' or bookmarks, and writes it to the intermediate file that AddWatermarkImage
                ' reads.
                .ExportAsFixedFormat(OutputFileName:=myOutputFileName, _
                                     ExportFormat:=Microsoft.Office.Interop.Word.WdExportFormat.wdExportFormatPDF, _
                                     OpenAfterExport:=False, _
                                     OptimizeFor:=Microsoft.Office.Interop.Word.WdExportOptimizeFor.wdExportOptimizeForPrint, _
                                     Range:=Microsoft.Office.Interop.Word.WdExportRange.wdExportAllDocument, _
                                     From:=1, _
                                     To:=1, _
                                     Item:=Microsoft.Office.Interop.Word.WdExportItem.wdExportDocumentContent, _
                                     IncludeDocProps:=False, _
                                     KeepIRM:=True, _
                                     CreateBookmarks:=Microsoft.Office.Interop.Word.WdExportCreateBookmarks.wdExportCreateNoBookmarks, _
                                     DocStructureTags:=True, _
                                     BitmapMissingFonts:=True, _
                                     UseISO19005_1:=False)
            End With

            wdApp = Nothing

            ' Reads the plain export and writes the stamped copy, so the plain file must exist
            ' until this call returns.
            AddWatermarkImage(myOutputFileName, myOutputFileNameBG, Background)

            ' Only the stamped copy is kept. If AddWatermarkImage throws, this line is skipped and
            ' the plain export stays on disk.
            Kill(myOutputFileName)

            ' GetSetting returns a string that is compared with a number. "0" means do not open
            ' the result. A value that cannot be read as a number makes the comparison throw,
            ' which ends in the Catch message.
            If GetSetting("2Print", "PDF", "PDFview") = 0 Then
            Else
                Dim p As ProcessStartInfo = New ProcessStartInfo()
                p.UseShellExecute = True
                p.FileName = myOutputFileNameBG
                ' UseShellExecute hands the PDF to whatever program Windows has registered for the
                ' file type.
                Process.Start(p)
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Fehler", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly)
        End Try

    End Sub

#Region "PDF Functions"

    ''' <summary>
    ''' Opens sourceFile, draws the image centred beneath the content of every page, and writes the
    ''' result to outputFile. The caller keeps both files.
    ''' </summary>
    Public Shared Sub AddWatermarkImage(ByVal sourceFile As String, ByVal outputFile As String, ByVal watermarkImage As String)
        Dim pdfReader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim pdfStamper As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim image As iTextSharp.text.Image = Nothing
        Dim pdfContentByte As iTextSharp.text.pdf.PdfContentByte = Nothing
        Dim pageRectangle As iTextSharp.text.Rectangle = Nothing
        Dim widthPadding As Single
        Dim heightPadding As Single
        Dim numberOfPages As Integer = 0
        Dim outputStream As FileStream = Nothing

        Try

            pdfReader = New iTextSharp.text.pdf.PdfReader(sourceFile)
            ' Only the first page's size, with rotation applied, is measured. Every page gets the
            ' same image size and position.
            pageRectangle = pdfReader.GetPageSizeWithRotation(1)
            ' FileMode.Create replaces an existing output file of the same name. iTextSharp.LGPLv2.Core
            ' leaves the stream open when the stamper closes, so it is closed here.
            outputStream = New FileStream(outputFile, FileMode.Create)
            pdfStamper = New iTextSharp.text.pdf.PdfStamper(pdfReader, outputStream)
            image = iTextSharp.text.Image.GetInstance(watermarkImage)

            ' Oversized images are scaled down with their aspect ratio kept, and smaller ones are
            ' never enlarged. For example, a 1190×842 image on a 595×842 page scales by 0.5 to
            ' 595×421, giving paddings of 0 and 210.5.
            If (image.Width > pageRectangle.Width OrElse image.Height > pageRectangle.Height) Then
                image.ScaleToFit(pageRectangle.Width, pageRectangle.Height)
                widthPadding = (pageRectangle.Width - image.ScaledWidth) / 2
                heightPadding = (pageRectangle.Height - image.ScaledHeight) / 2
            Else
                widthPadding = (pageRectangle.Width - image.Width) / 2
                heightPadding = (pageRectangle.Height - image.Height) / 2
            End If

            ' The paddings are the lower-left corner in PDF points, which centres the image on the
            ' first page's size.
            image.SetAbsolutePosition(widthPadding, heightPadding)
            numberOfPages = pdfReader.NumberOfPages

            For i As Integer = 1 To numberOfPages Step 1
                ' Under-content is drawn before the page's own content, so text and graphics stay
                ' on top of the image.
                pdfContentByte = pdfStamper.GetUnderContent(i)
                pdfContentByte.AddImage(image)
            Next

            pdfStamper.Close()
            outputStream.Close()
            pdfReader.Close()

        Catch ex As Exception
            ' Streams are closed before the exception is passed on, so the caller can delete or
            ' overwrite the files afterwards.
            If outputStream IsNot Nothing Then outputStream.Close()
            If pdfReader IsNot Nothing Then pdfReader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line of text at the centre of every page, beneath its content. Font size, opacity
    ''' from 0 to 1, and rotation in degrees can be passed, and default to 48, 0.3 and 45.
    ''' </summary>
    Public Shared Sub AddWatermarkText(ByVal sourceFile As String,
                                       ByVal outputFile As String,
                                       ByVal watermarkText As String,
                                       Optional ByVal watermarkFont As iTextSharp.text.pdf.BaseFont = Nothing,
                                       Optional ByVal watermarkFontSize As Single = 48.0!,
                                       Optional ByVal watermarkFontOpacity As Single = 0.3!,
                                       Optional ByVal watermarkRotation As Single = 45.0!)
        Dim pdfReader As iTextSharp.text.pdf.PdfReader = Nothing
        Dim pdfStamper As iTextSharp.text.pdf.PdfStamper = Nothing
        Dim pdfgState As iTextSharp.text.pdf.PdfGState = Nothing
        Dim pdfContentByte As iTextSharp.text.pdf.PdfContentByte = Nothing
        Dim pageRectangle As iTextSharp.text.Rectangle = Nothing
        Dim numberOfPages As Integer = 0

        Try
            pdfReader = New iTextSharp.text.pdf.PdfReader(sourceFile)
            pageRectangle = pdfReader.GetPageSizeWithRotation(1)
            pdfStamper = New iTextSharp.text.pdf.PdfStamper(pdfReader, New FileStream(outputFile, FileMode.Create))

            If watermarkFont Is Nothing Then
                ' Without a font argument, the standard Helvetica font with Western code page 1252
                ' is used and not embedded, so characters outside that code page may not show.
                watermarkFont = iTextSharp.text.pdf.BaseFont.CreateFont(iTextSharp.text.pdf.BaseFont.HELVETICA, iTextSharp.text.pdf.BaseFont.CP1252, iTextSharp.text.pdf.BaseFont.NOT_EMBEDDED)
            End If

            ' One graphics state holds the opacity for both filled and stroked text, and it is
            ' reused for every page.
            pdfgState = New iTextSharp.text.pdf.PdfGState()
            pdfgState.FillOpacity = watermarkFontOpacity
            pdfgState.StrokeOpacity = watermarkFontOpacity
            numberOfPages = pdfReader.NumberOfPages

            For i As Integer = 1 To numberOfPages Step 1
                pdfContentByte = pdfStamper.GetUnderContent(i)

                With pdfContentByte
                    ' SaveState and RestoreState limit the opacity change to the watermark,
                    ' leaving the rest of the page unaffected.
                    .SaveState()
                    .SetGState(pdfgState)
                    .BeginText()
                    .SetFontAndSize(watermarkFont, watermarkFontSize)
                    .SetTextMatrix(30, 30)
                    ' The text is centred on the midpoint of the first page's size and rotated
                    ' about that point.
                    .ShowTextAligned(iTextSharp.text.Element.ALIGN_CENTER, watermarkText, pageRectangle.Width / 2, pageRectangle.Height / 2, watermarkRotation)
                    .EndText()
                    .RestoreState()
                End With
            Next

            ' The output is written out when the stamper is closed.
            pdfStamper.Close()
            pdfReader.Close()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Joins every regex match in InputText with ";". With several matches each one, including the
    ''' last, is followed by ";". A single match has no separator, and no match returns the fixed
    ''' fallback address.
    ''' </summary>
    Private Function GetEMailAdresses(ByVal InputText As String) As String

        Dim mEmailMatches As MatchCollection = Regex.Matches(InputText, RegExt_EMail)
        Dim q As Integer = 1
        Dim i As Integer = 0
        Dim tmpVerkaufer As String = Nothing
        Dim tmpVerkaufer2 As String = ""
        GetEMailAdresses = Nothing

        ' The count is taken once, so the test below separates only "exactly one match" from "more
        ' than one".
        i = mEmailMatches.Count()
        For Each match In mEmailMatches

            If (i = 1) Then
                tmpVerkaufer2 = tmpVerkaufer2 + match.ToString()
            Else
                tmpVerkaufer2 = tmpVerkaufer2 + match.ToString() & ";"
            End If

        Next

        ' An empty result means no match, so the fallback address is returned instead.
        If tmpVerkaufer2 = "" Or tmpVerkaufer2 = ";" Then
            tmpVerkaufer2 = "keineAdresse@domain.com"
        End If


        GetEMailAdresses = tmpVerkaufer2

    End Function

    ''' <summary>
    ''' Returns a dictionary with the keys Status, VerkauferMail, VerkauferName and VerkauferHandy.
    ''' Status is "OK" only when a labelled salesperson line was found and split into name and
    ''' number. Every other outcome fills fixed defaults with Status "ERROR".
    ''' </summary>
    Private Function GetSalesMan(ByVal InputText2 As String) As Dictionary(Of String, String)

        On Error GoTo ErrHandler

        Dim tmpVerkaufer2 As New Dictionary(Of String, String)
        Dim tmpVerkaufer As String = ""
        Dim tempStr As String = Nothing
        Dim tmpStatus As String = "ERROR"
        ' Each pattern can be overridden in the registry. The defaults match a label, two words of
        ' 3–25 characters with the second ending in a dot, a token/token pair, and an e-mail
        ' address.
        Dim RegExt_VerkaufeSearch1 As String = GetSetting("2Print", "PDF", "RegExt_VerkäuferSuche1", "(Verkäufer:\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\.\s[A-Za-z0-9_]{3,25}\/[A-Za-z0-9_]{3,25}\s\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*)")
        Dim RegExt_VerkaufeSearch2 As String = GetSetting("2Print", "PDF", "RegExt_VerkäuferSuche2", "(Berater:\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\.\s[A-Za-z0-9_]{3,25}\/[A-Za-z0-9_]{3,25}\s\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*)")
        Dim RegExt_VerkaufeSearch3 As String = GetSetting("2Print", "PDF", "RegExt_VerkäuferSuche3", "(Ihr persönlicher Berater\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\s[A-Za-z0-9_äÄöÖüÜß]{3,25}\.\s[A-Za-z0-9_]{3,25}\/[A-Za-z0-9_]{3,25}\s\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*)")

        ' Empty text skips the regex search and goes straight to the not-found defaults.
        If InputText2 = "" Then
            tmpVerkaufer = "KonnteVerkäufernichtermitteln"
        Else
            Dim mVerkauferMatches As MatchCollection = Regex.Matches(InputText2, RegExt_VerkaufeSearch1)
            Dim mVerkauferMatches2 As MatchCollection = Regex.Matches(InputText2, RegExt_VerkaufeSearch2)
            Dim mVerkauferMatches3 As MatchCollection = Regex.Matches(InputText2, RegExt_VerkaufeSearch3)

            ' The searches are tried in order ("Verkäufer:", then "Berater:", then "Ihr
            ' persönlicher Berater"), and only the first one with matches is used.
            If mVerkauferMatches.Count() = 0 Then

                If mVerkauferMatches2.Count() = 0 Then

                    If mVerkauferMatches3.Count() = 0 Then

                        tmpVerkaufer = "KonnteVerkäufernichtermitteln"

                    Else

                        ' The inner loop leaves the last match in tmpVerkaufer. Repeating it Count
                        ' times does not change the result.
                        For iii = 1 To mVerkauferMatches3.Count()
                            For Each match In mVerkauferMatches3

                                tmpVerkaufer = match.ToString()

                            Next
                        Next
                    End If

                Else

                    For ii = 1 To mVerkauferMatches2.Count()
                        For Each match In mVerkauferMatches2

                            tmpVerkaufer = match.ToString()

                        Next
                    Next

                End If
            Else

                For i = 1 To mVerkauferMatches.Count()
                    For Each match In mVerkauferMatches

                        tmpVerkaufer = match.ToString()

                    Next
                Next


            End If

        End If

        ' With Option Compare Text, this marker test ignores case.
        If tmpVerkaufer = "KonnteVerkäufernichtermitteln" Then
            tmpVerkaufer2.Add("Status", tmpStatus)
            tmpVerkaufer2.Add("VerkauferMail", "keineVerkauferemail@domain.com")
            tmpVerkaufer2.Add("VerkauferName", "Kein Name")
            tmpVerkaufer2.Add("VerkauferHandy", "0000/0000000")
        Else

            Dim NewParts1 As String = ""
            Dim PartsMail As String = ""
            Dim NewParts As Object
            Dim VerkauferName As String = ""
            Dim VerkauferTel As String = ""

            ' PartsMail is the address list for the matched line, cut to the length of its trimmed
            ' form so trailing blanks are dropped. It is then removed from the line together with
            ' the space before it.
            PartsMail = (Mid(GetEMailAdresses(tmpVerkaufer), 1, Len(Trim(GetEMailAdresses(tmpVerkaufer)))))

            ' The branches remove the label that matches the chosen pattern. A line whose label
            ' matches none of them falls through to the defaults with Status "ERROR".
            If tmpVerkaufer.StartsWith("Verkäufer") Then
                NewParts1 = Replace(tmpVerkaufer, "Verkäufer: ", "")

                'entfernen der Email adresse
                NewParts1 = Replace(NewParts1, " " & PartsMail, "")

                'entfernen von .
                NewParts1 = Replace(NewParts1, ".", "")

                'enfernt den Tab am Anfang
                If NewParts1.StartsWith(vbTab) Then
                    NewParts1 = Mid(NewParts1, 2, Len(NewParts1) - 1)
                End If

                ' After the label, address and dots are removed, "First Last. 0000/1111 mail"
                ' becomes "First Last 0000/1111": parts 0 and 1 form the name and part 2 the
                ' number. Fewer than three parts raises an error that ends at ErrHandler.
                NewParts = Split(NewParts1, " ")

                VerkauferName = NewParts(0) & " " & NewParts(1)

                VerkauferTel = NewParts(2)
                tmpStatus = "OK"
            Else
                If tmpVerkaufer.StartsWith("Berater") Then
                    ' Every tab is removed before the label, and LTrim removes the space after it.
                    ' The leftover text is split the same way as in the first branch.
                    NewParts1 = Replace(tmpVerkaufer, vbTab, "")
                    NewParts1 = LTrim(Replace(NewParts1, "Berater:", ""))

                    'entfernen der Email adresse
                    NewParts1 = Replace(NewParts1, " " & PartsMail, "")


                    'entfernen von .
                    NewParts1 = Replace(NewParts1, ".", "")

                    'enfernt den Tab am Anfang
                    If NewParts1.StartsWith(vbTab) Then
                        NewParts1 = Mid(NewParts1, 2, Len(NewParts1) - 1)
                    End If

                    NewParts = Split(NewParts1, " ")

                    VerkauferName = NewParts(0) & " " & NewParts(1)
                    VerkauferTel = NewParts(2)
                    tmpStatus = "OK"
                Else
                    If tmpVerkaufer.StartsWith("Ihr persönlicher") Then
                        ' Removing the label together with its trailing space leaves "First Last.
                        ' number mail", which is parsed like the other branches.
                        NewParts1 = Replace(tmpVerkaufer, "Ihr persönlicher Berater ", "")

                        'entfernen der Email adresse
                        NewParts1 = Replace(NewParts1, " " & PartsMail, "")


                        'entfernen von .
                        NewParts1 = Replace(NewParts1, ".", "")

                        'enfernt den Tab am Anfang
                        If NewParts1.StartsWith(vbTab) Then
                            NewParts1 = Mid(NewParts1, 2, Len(NewParts1) - 1)
                        End If

                        NewParts = Split(NewParts1, " ")

                        VerkauferName = NewParts(0) & " " & NewParts(1)
                        VerkauferTel = NewParts(2)
                        tmpStatus = "OK"
                    Else
                        ' Reached when a registry-configured pattern returns a line without one of
                        ' the three known labels.
                        tmpStatus = "ERROR"
                        PartsMail = "keineVerkauferemail@domain.com"
                        VerkauferName = "Kein Name"
                        VerkauferTel = "0000/0000000"
                    End If
                End If
            End If

            tmpVerkaufer2.Add("Status", tmpStatus)
            tmpVerkaufer2.Add("VerkauferMail", PartsMail)
            tmpVerkaufer2.Add("VerkauferName", VerkauferName)
            tmpVerkaufer2.Add("VerkauferHandy", VerkauferTel)
        End If

        ' The function returns here on success, so ExitHere is reached only through ErrHandler.
        Return tmpVerkaufer2

ExitHere:
        Exit Function

' The error text is shown, and then the caller gets the same four keys as in the not-found case,
' with Status "ERROR".
ErrHandler:
        MsgBox(Err.Description)

        tmpVerkaufer2.Add("Status", "ERROR")
        tmpVerkaufer2.Add("VerkauferMail", "keineVerkauferemail@domain.com")
        tmpVerkaufer2.Add("VerkauferName", "Kein Name")
        tmpVerkaufer2.Add("VerkauferHandy", "0000/0000000")

        GetSalesMan = tmpVerkaufer2

        Resume ExitHere
    End Function

    ''' <summary>
    ''' Returns the last match of RegExt_DocDate as text. Without a match it returns the current
    ''' date and time, turned into a string in the current culture's format.
    ''' </summary>
    Private Function GetDocumentDate(ByVal InputText As String) As String

        Dim mDocDate As MatchCollection = Regex.Matches(InputText, RegExt_DocDate)
        Dim q As Integer = 1
        Dim tmpDocDate As String = ""

        GetDocumentDate = Nothing

        If mDocDate.Count() = 0 Then
            tmpDocDate = DateTime.Now
        Else
            ' The inner loop already leaves the last match. The outer loop only repeats that work.
            For q = 1 To mDocDate.Count()
                For Each match In mDocDate

                    tmpDocDate = match.ToString()

                Next
            Next
        End If

        'nicht erkannt, setze Datum des Tages
        If tmpDocDate = "" Or tmpDocDate = Nothing Then
            ' Only a match that is itself empty gets here, and it is replaced by today's date
            ' without a time.
            tmpDocDate = DateTime.Today
        End If

        GetDocumentDate = tmpDocDate

    End Function

    ''' <summary>
    ''' Builds the subject from the last RegExt_Betreff match, with a prefix chosen by which keyword
    ''' pair appears in the text. String.Contains is case-sensitive whatever the Option Compare
    ''' setting is.
    ''' </summary>
    Private Function GetSubjet(ByVal InputText As String) As String

        Dim mBetreff As MatchCollection = Regex.Matches(InputText, RegExt_Betreff)
        Dim tempKey As String = Nothing
        Dim tempString As String = Nothing

        tempString = InputText
        GetSubjet = ""

        ' Both keywords of a pair must occur. If both pairs occur, the offer check below runs
        ' second and its prefix wins.
        If tempString.Contains(KeyWord1_Auftrag) And tempString.Contains(KeyWord2_Auftrag) Then
            For Each match In mBetreff
                GetSubjet = "Auftrag/Bestellung " + match.ToString()
            Next
        End If

        If tempString.Contains(KeyWord1_Angebot) And tempString.Contains(KeyWord2_Angebot) Then
            For Each match In mBetreff
                GetSubjet = "Angebot " + match.ToString()
            Next
        End If

        'Kein Betreff gefunden
        If GetSubjet = "" Then
            ' Reached when neither keyword pair appears, or when a pair appears but the regex
            ' finds nothing.
            GetSubjet = "Angebot"
        End If

    End Function

    Private Function GetAnrede(ByVal InputText As String) As String

        Dim tempstr As String = Nothing

        ' InStr follows Option Compare Text, so "sehr" also matches. The salutation must end with
        ' "!" within 70 characters; otherwise, or without "Sehr", the length is 0 and the default
        ' is used.
        If InStr(InputText, "Sehr") > 0 Then tempstr = Mid(InputText, InStr(InputText, "Sehr") + 0, 70)
        GetAnrede = Mid(tempstr, 1, InStr(tempstr, "!"))

        ' Covers both the case where "Sehr" is missing and the case where no "!" is found within
        ' the 70 characters.
        If GetAnrede = Nothing Or GetAnrede = "" Then

            GetAnrede = "Sehr geehrte Damen und Herren!"


        End If


    End Function

    ''' <summary>
    ''' Picks a product-line label from fixed phrases, checked in order so the first hit wins. Text
    ''' with none of the phrases gets the combined label.
    ''' </summary>
    Private Function GetSubjetObjekt(ByVal InputText As String) As String
        'Fenster/Haus- und Innentüren
        GetSubjetObjekt = ""

        If InputText.Contains("JOSKO Fenster") Then
            GetSubjetObjekt = "JOSKO Fenster"
        Else
            If InputText.Contains("Qualitätshaustüren") Then
                GetSubjetObjekt = "JOSKO Haustür(en)"
            Else
                ' The phrase includes a trailing space, so it matches only when a space follows
                ' the word in the text.
                If InputText.Contains("Qualitätsinnentüren ") Then
                    GetSubjetObjekt = "JOSKO Innentür(en)"
                Else
                    ' The fallback label begins with a space, which is kept in the returned
                    ' subject.
                    GetSubjetObjekt = " JOSKO Fenster/Haus- und Innentüren"
                End If
            End If
        End If

        If GetSubjetObjekt = "" Then
            GetSubjetObjekt = "JOSKO Fenster"
        End If

    End Function

    ''' <summary>
    ''' Wraps the text in double quotes without escaping quotes inside it, so abc becomes "abc" and
    ''' a"b becomes "a"b".
    ''' </summary>
    Public Function Quote(ByVal MyText As String) As String

        Quote = """" & MyText & """"

    End Function

End Class
