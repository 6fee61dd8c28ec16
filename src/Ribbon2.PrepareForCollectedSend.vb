' Prepares the active Word document for a collected mail send. It checks that the background image
' and the output folder exist, then reads the document text through the running Word instance.
' From that text it checks the price conditions and collects the customer addresses. It exports
' the document as a PDF, lays the background over it, and copies the result into a temp folder
' named after the first usable address. A JSON info file is then written beside that copy.
Imports Microsoft.Office.Tools.Ribbon
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Office.Interop


Partial Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Private Sub createPDFmail()

        Dim A2PPath As String = System.IO.Path.GetTempPath
        Dim sMail As String
        Dim MAilTarget As String
        Dim BGMailTarget As String
        Dim sNewMailPath As String

        ' Both checks run before Word is touched, so a missing image or folder ends the sub
        ' without creating any file.
        If Not File.Exists(Background) Then  'check if Background Image is available
            MessageBox.Show("Kann die Datei " & Background & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub
        ElseIf Not Directory.Exists(Outputpath) Then  'check if output path exists
            MessageBox.Show("Kann den Ausgabepfad " & Outputpath & " nicht finden!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Exit Sub
        End If

        Call GetDalvavanProducts()

        Try
            Dim wordApp As Word.Application

            ' GetObject with no path attaches to a Word instance that is already running. If none
            ' is running it throws, and the Catch below reports the error.
            wordApp = GetObject(, "Word.Application")
            Dim ODSDocName As String = wordApp.ActiveDocument.Name   'current doc name
            Dim outputDocPathNonBG As String = Outputpath & "\" & ODSDocName & ".pdf" 'output path
            Dim outputDocPath As String = Outputpath & "\" & ODSDocName & "BG.pdf" 'output path

            'select the entire doc
            wordApp.Selection.Start = 0
            ' The selection from 0 to LenghWordSelection1 provides the text that is searched for
            ' conditions and addresses.
            wordApp.Selection.End = LenghWordSelection1
            Dim myText As String = wordApp.Selection.Text.ToString

            Dim Condition_Warning As String

            Condition_Warning = GetPriceConditions(myText)
            ' The user may go on despite the warning; only a No answer stops the export.
            If ConditionsWarning(Condition_Warning) = True Then
                If MsgBox("Achtung!" & vbNewLine & vbNewLine & "Der maximale Rabatt wurde überschritten, möchten Sie fortfahren?", vbCritical + vbYesNo + vbDefaultButton2, "2Print") = vbYes Then
                Else
                    Exit Sub
                End If
            End If

            Dim AllMails As String = GetEMailAdresses(myText)

            ' This sentinel marks that no address was found. The selection is collapsed back to
            ' the start before leaving.
            If AllMails = "keineAdresse@domain.com" Then
                wordApp.Selection.Start = 0
                wordApp.Selection.End = 0
                MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "2Print")
                Exit Sub
            End If
            Dim FinalMails As String = ""
            Dim MailSplit() As String
            MailSplit = Split(AllMails, ";", -1, CompareMethod.Text)
            Dim MailMatch As Long = 0

            ' An address is kept only if it differs from every ignored entry. With two ignored
            ' entries, an address equal to one of them scores 1 mismatch, not 2, so it is dropped.
            For Each strMail In MailSplit
                For Each Item In IgnoreMailadresses
                    If strMail <> Item Then
                        MailMatch = MailMatch + 1
                    End If
                Next
                If MailMatch = IgnoreMailadresses.Count Then
                    FinalMails = FinalMails & strMail & ";"
                End If
                MailMatch = 0
            Next

            ' Removing the trailing separator keeps Split from producing an empty last element.
            If FinalMails.EndsWith(";") Then
                FinalMails = Mid(FinalMails, 1, Len(FinalMails) - 1)
            End If


            If FinalMails = "" Then
                wordApp.Selection.Start = 0
                wordApp.Selection.End = 0
                MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "2Print")
                Exit Sub
            End If

            Dim FinalMailarray() As String = Split(FinalMails, ";", -1, CompareMethod.Text)
            Dim sizeFinalMailarray As Long = FinalMailarray.Count

            If sizeFinalMailarray < 1 Then
                sMail = "keine@domain.com"
                MsgBox("2Print konnte keine Kunden-Mailadressen ermitteln!", MsgBoxStyle.Critical, "2Print Error - Sub Button4_Click")
                Exit Sub
            Else
                ' Only the first remaining address is used, as the name of the per-recipient temp
                ' folder.
                sMail = FinalMailarray(0)
            End If

            'export document as pdf
            'than edit it by adding the background image
            wordApp.ActiveDocument.ExportAsFixedFormat(outputDocPathNonBG, Word.WdExportFormat.wdExportFormatPDF)
            Call AddWatermarkImage(outputDocPathNonBG, outputDocPath, Background)
            ' Only the background version stays in Outputpath.
            Kill(outputDocPathNonBG)
            System.IO.Directory.CreateDirectory(A2PPath & sMail)
            ' File.Copy without overwrite throws if the target exists, so an earlier copy is
            ' deleted first.
            If File.Exists(A2PPath & sMail & "\" & ODSDocName & "BG.pdf") Then Kill(A2PPath & sMail & "\" & ODSDocName & "BG.pdf")
            File.Copy(outputDocPath, A2PPath & sMail & "\" & ODSDocName & "BG.pdf")
            wordApp.Selection.Start = 1
            wordApp.Selection.End = 1
            wordApp = Nothing

            MailTarget = A2PPath & sMail & "\" & ODSDocName & "BG.pdf"
            BGMailTarget = A2PPath & sMail & "\2PrintAddInfo.json"
            sNewMailPath = A2PPath & sMail & "\2PrintAddInfo.json"

            ' This receives the copied PDF, the recipient address and the JSON path inside the
            ' same temp folder.
            Call Set2PrintAdditionalInfoFile(MailTarget, sMail, sNewMailPath)

            MessageBox.Show("Für den Versand vorbereitet!", "Fertig", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End Try

    End Sub

End Class
