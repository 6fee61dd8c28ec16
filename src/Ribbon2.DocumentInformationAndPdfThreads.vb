' Works on the active document of the running Word instance. One function selects the whole
' document text, extracts customer mail addresses, contact data, date, subject, salutation,
' salesman data and a template text from it, and returns them as a JSON string. Another exports
' the document to a PDF in Outputpath, and a third writes a copy of that PDF with the Background
' image added. The PDF steps build the same file names from Outputpath and the document name, so
' the export has to run before the watermark step. On error each function shows a message box and
' returns a failure value instead of throwing.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Word
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports Newtonsoft.Json
Imports System.Runtime.CompilerServices
Partial Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Each extractor receives the full document text held in Adresse. Address filtering or lookup
    ''' failures end the function early with Nothing. Any runtime error yields the string "error".
    ''' </summary>
    Private Function GetAllDocumentInformation() As String
        On Error GoTo ErrHandler
        Dim Kundenmail As String = Nothing
        Dim Adresse As String = Nothing
        Dim datedocument As Date = Nothing
        Dim subject = "Angebot DALVAVAN Fenster/Haustüren/Innentüren"
        Dim pathvorlage As String = ""
        Dim anrede As String = ""
        Dim salesmanname As String = ""
        Dim salesmanmail As String = ""
        Dim salesmanmobile As String = ""
        Dim contactname As String = ""
        Dim contactphonemobil As String = ""

        Dim wrdApp As Word.Application

        wrdApp = GetObject(, "Word.Application")
        Dim pdfName As String = wrdApp.ActiveDocument.Name

        Dim OutputPDFPathName As String = Outputpath + "\" & pdfName & ".pdf"
        Dim OutputPDFPathNameBG As String = Outputpath + "\" & pdfName & "BG.pdf"
        Dim currentemailadress As String = ""

        ' Selecting from 0 to the character count makes Selection.Text the entire document body,
        ' which becomes the input for every Get* extractor below.
        wrdApp.Selection.Start = 0
        wrdApp.Selection.End = wrdApp.ActiveDocument.Characters.Count
        Adresse = wrdApp.Selection.Text.ToString

        ' Collapsing the selection back to the start leaves the user's view without a
        ' full-document highlight.
        wrdApp.Selection.Start = 0
        wrdApp.Selection.End = 0
        Kundenmail = GetEMailAdresses(Adresse)

        ' This placeholder address is treated as "no address found": the user is warned and
        ' Nothing is returned before any further extraction.
        If Kundenmail = "keineAdresse@domain.com" Then


            wrdApp.Selection.Start = 0
            wrdApp.Selection.End = 0

            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Exclamation, "2Print")
            Return Nothing
        End If

        contactphonemobil = GetContactDataPhoneMobile(Adresse)
        contactname = GetContactDataName(Adresse)

        Dim newemailadresses As String = ""
        Dim listmailadresses As String() = Split(Kundenmail, ";", -1, CompareMethod.Text)
        Dim i As Long = 0
        ' i counts the ignore entries that differ from the current address. The address is kept
        ' only when it differs from all of them. With IgnoreMailadresses {a, b}, address c gives i
        ' = 2 and is kept, while address a gives i = 1 and is dropped. i is reset per address.
        For Each element In listmailadresses
            For Each ignoreelement In IgnoreMailadresses
                If element <> ignoreelement Then
                    i = i + 1
                End If
            Next
            If i = IgnoreMailadresses.Count() Then
                newemailadresses = newemailadresses & element & ";"
            End If
            i = 0
        Next
        ' Dropping the trailing separator makes "x;y;" into "x;y", so the later split yields no
        ' empty entry.
        If newemailadresses.EndsWith(";") Then
            newemailadresses = Mid(newemailadresses, 1, Len(newemailadresses) - 1)
        End If

        If newemailadresses = "" Then

            wrdApp.Selection.Start = 0
            wrdApp.Selection.End = 0
            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Exclamation, "2Print")

            Return Nothing
        End If


        Dim listrecipients As String() = Split(newemailadresses, ";", -1, CompareMethod.Text)

        Dim CountMailRecipients As Long = listrecipients.Count()

        If CountMailRecipients < 1 Then

            currentemailadress = "keine@domain.com"

            MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", vbCritical + vbOKOnly, "2Print Error - Sub PDFMail_Click")
            Return Nothing
        Else
            ' The first address left after filtering becomes the current recipient, and the full
            ' semicolon list goes out under Kundenmail.
            currentemailadress = listrecipients(0)
        End If


        datedocument = GetDocumentDate(Adresse)
        subject = GetSubjet(Adresse)

        ' An empty subject is replaced by a message pointing at the subject regex setting, so the
        ' JSON never carries a blank subject.
        If subject = "" Then
            subject = "Kein Betreff gefunden (bitte Regex Betreff überprüfen) Windows Registry: 2Print/PDF/RegExt_Betreff"
        End If




        ' The template file is chosen by document type, and its text is read as UTF-8. An empty
        ' path, a missing file or any other document type leaves pathvorlage empty.
        If GetDocType(subject) = "Auftrag" Then

            If PathVorlageAuftrag = "" Then
            Else
                If File.Exists(PathVorlageAuftrag) Then
                    pathvorlage = File.ReadAllText(PathVorlageAuftrag, Encoding.UTF8)
                End If
            End If


        ElseIf GetDocType(subject) = "Angebot" Then

            If PathVorlage = "" Then
            Else
                If File.Exists(PathVorlage) Then
                    pathvorlage = File.ReadAllText(PathVorlage, Encoding.UTF8)
                End If
            End If

        Else


        End If


        anrede = GetAnrede(Adresse)
        Dim lastwordofthedocument As String = ""

        wrdApp.Selection.End = wrdApp.ActiveDocument.Characters.Count
        wrdApp.Selection.Start = wrdApp.Selection.End - LenghWordSelection2
        lastwordofthedocument = wrdApp.Selection.Text.ToString


        wrdApp.Selection.Start = 0
        wrdApp.Selection.End = 0


        ' GetSalesMan is called once per field, and each result is indexed by key.
        salesmanmail = GetSalesMan(Adresse)("VerkauferMail")
        salesmanname = GetSalesMan(Adresse)("VerkauferName")
        salesmanmobile = GetSalesMan(Adresse)("VerkauferHandy")

        wrdApp.Selection.Start = 1
        wrdApp.Selection.End = 1
        wrdApp = Nothing
        ' The gathered values as one JSON object; the failures above return Nothing or "error".
        GetAllDocumentInformation = JsonConvert.SerializeObject(New Dictionary(Of String, Object) From {
            {"Kundenmail", newemailadresses}, {"currentemailadress", currentemailadress}, {"contactname", contactname},
            {"contactphonemobil", contactphonemobil}, {"datedocument", datedocument}, {"subject", subject}, {"pathvorlage", pathvorlage},
            {"anrede", anrede}, {"salesmanname", salesmanname}, {"salesmanmail", salesmanmail}, {"salesmanmobile", salesmanmobile}})
' The normal path leaves here. The handler below sets "error", shows the error text and number,
' then resumes here to return.
ExitHere:
        Exit Function
ErrHandler:
        GetAllDocumentInformation = "error"
        MsgBox(Err.Description & "; " & Err.Number)
        Resume ExitHere
    End Function

    ''' <summary>
    ''' Builds the same two paths as the export step and passes the plain PDF and the "BG" target to
    ''' AddWatermarkImage with Background, so it expects the file written by ThreadOutputPDF.
    ''' Returns False after showing any error.
    ''' </summary>
    Private Function ThreadAddBackgroundWatermark() As Boolean
        On Error GoTo ErrHandler
        Dim wrdApp As Word.Application

        wrdApp = GetObject(, "Word.Application")
        Dim pdfName As String = wrdApp.ActiveDocument.Name
        Dim OutputPDFPathName As String = Outputpath + "\" & pdfName + ".pdf"

        Dim OutputPDFPathNameBG As String = Outputpath + "\" & pdfName + "BG.pdf"

        AddWatermarkImage(OutputPDFPathName, OutputPDFPathNameBG, Background)

        Return True
ExitHere:
        Exit Function
ErrHandler:
        ThreadAddBackgroundWatermark = False
        MsgBox(Err.Description & "; " & Err.Number)
        Resume ExitHere
    End Function

    Private Function ThreadOutputPDF() As Boolean

        On Error GoTo ErrHandler
        Dim wrdApp As Word.Application

        wrdApp = GetObject(, "Word.Application")
        Dim pdfName As String = wrdApp.ActiveDocument.Name
        Dim OutputPDFPathName As String = Outputpath + "\" & pdfName + ".pdf"

        Dim OutputPDFPathNameBG As String = Outputpath + "\" & pdfName + "BG.pdf"

        ' The document Name keeps its extension, so "Angebot.docx" is exported as
        ' Outputpath\Angebot.docx.pdf, the name the watermark step looks for.
        wrdApp.ActiveDocument.ExportAsFixedFormat(OutputFileName:=OutputPDFPathName, ExportFormat:=WdExportFormat.wdExportFormatPDF)
        wrdApp = Nothing

        Return True
ExitHere:
        Exit Function
ErrHandler:
        ThreadOutputPDF = False
        MsgBox(Err.Description & "; " & Err.Number)
        Resume ExitHere
    End Function
End Class
