Imports iTextSharp.text.pdf

Public Class PdfTests

    <Fact>
    Public Sub PdfButtonWritesTheDocumentOnTheBackgroundAndOpensIt()
        CleanMachine()
        Dim ribbon = InstalledWord()
        ' Word's other add-ins are no business of the export.
        Microsoft.Office.Interop.Word.Application.Running.AddIns.Add(New Microsoft.Office.Interop.Word.AddIn With {.Name = "SaveAsPDF"})
        ' The PDF button writes exactly one file into the output folder, and the first page's
        ' content stream is then checked.
        Button(ribbon, "PDF").PerformClick()
        Dim output As String = Path.Combine(SystemDrive, "2Print", "PDF_Ausgabe")
        Assert.Equal({"Angebot_4711.txtBG.pdf"}, Directory.GetFiles(output).Select(Function(f) Path.GetFileName(f)).ToArray())
        Dim reader As New PdfReader(Path.Combine(output, "Angebot_4711.txtBG.pdf"))
        Assert.Contains("Mustermann", System.Text.Encoding.Default.GetString(reader.GetPageContent(1)))
        ' The stream first draws the background image over the full A4 page of 595 by 842 points,
        ' ahead of the text.
        Assert.StartsWith("q" & vbLf & "q 595 0 0 842 0 0 cm /Xi0 Do Q", System.Text.Encoding.ASCII.GetString(reader.GetPageContent(1)))
        reader.Close()
        Assert.Empty(Seen)
        ' The new file is then opened. The match uses a forward slash between the folder and file
        ' names.
        Assert.Contains("PDF_Ausgabe/Angebot_4711.txtBG.pdf", Opened("Angebot_4711.txtBG.pdf"))
    End Sub

End Class
