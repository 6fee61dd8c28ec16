Imports iTextSharp.text.pdf

''' <summary>The smaller ribbon jobs and the rules the jobs rest on.</summary>
Public Class RibbonTests

    <Fact>
    Public Sub InfoOpensTheWebPageAndHiddenButtonsShowWhatTheParsersFind()
        CleanMachine()
        Dim ribbon = InstalledWord()
        ' Info opens the product web page.
        Button(ribbon, "Info").PerformClick()
        Assert.Contains("http://www.calnemex.example/php/2print.php", Opened("calnemex.example"))
        ' The hidden buttons Button1 and Button2 each show one value parsed from the sample: the
        ' subject and the salesman's name.
        Answer("Angebot Projekt MM-4711/Upd001", "OK")
        Button(ribbon, "Button1").PerformClick()
        Answer("Maria Posch", "OK")
        Button(ribbon, "Button2").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub AdministratorModeInfoNamesTheReason()
        CleanMachine()
        Dim ribbon = InstalledWord()
        ' Keys are values of the private ErrReason field. Values 1 and 3 name administrator
        ' rights, 2 and 3 name the missing add-in, and 0 gives the notice about the administrator
        ' mode in development.
        Dim messages As New Dictionary(Of Integer, String) From {
            {1, "wird mit Administratorrechten ausgeführt"},
            {2, "Das benötigte AddIn 'SaveAsPDF' ist nicht installiert!"},
            {3, "nicht mit Administratorrechten ausgeführt werden!" & vbCr & vbCr & "Das benötigte AddIn"},
            {0, "Der derzeit in Entwicklung befindliche Adminitrator-Modus"}}
        ' ErrReason is private, so reflection sets it. Each value is set before DeaktInfo is
        ' pressed.
        Dim reason = ribbon.GetType().GetField("ErrReason", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each message In messages
            reason.SetValue(ribbon, message.Key)
            Answer(message.Value, "OK")
            Button(ribbon, "DeaktInfo").PerformClick()
            Assert.Equal(0, Unanswered)
        Next
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub PdfNeedsTheBackgroundAndTheOutputFolder()
        CleanMachine()
        Dim ribbon = InstalledWord()
        ' Without the background image, the export stops with a message.
        File.Delete(Path.Combine(SystemDrive, "2Print", "DALVAVANBriefkopfNEU.jpg"))
        Answer("Kann die Datei", "OK")
        Button(ribbon, "PDF").PerformClick()
        File.Copy(Path.Combine(DataFolder, "DALVAVANBriefkopfNEU.jpg"), Path.Combine(SystemDrive, "2Print", "DALVAVANBriefkopfNEU.jpg"))
        ' The image is restored first, so the second press fails only on the missing output
        ' folder. The export does not create that folder again.
        Directory.Delete(Path.Combine(SystemDrive, "2Print", "PDF_Ausgabe"))
        Answer("Kann den Ausgabepfad", "OK")
        Button(ribbon, "PDF").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
        Assert.False(Directory.Exists(Path.Combine(SystemDrive, "2Print", "PDF_Ausgabe")))
    End Sub

    <Fact>
    Public Sub BackgroundIsShrunkToThePageOrCentred()
        CleanMachine()
        Dim pdf As String = Path.Combine(Root, "page.pdf")
        ' A PDF of the sample document serves as the page that receives the background.
        Call New Microsoft.Office.Interop.Word.Application(Sample).ActiveDocument.ExportAsFixedFormat(pdf, Microsoft.Office.Interop.Word.WdExportFormat.wdExportFormatPDF)
        ' The large image is twice A4 in points (1190 by 1684) and is shrunk to the page, giving
        ' 595 0 0 842 0 0. The small one keeps its size and is centred: (595 - 400) / 2 = 97.5 and
        ' (842 - 600) / 2 = 121.
        For Each size In {New Drawing.Size(1190, 1684), New Drawing.Size(400, 600)}
            Dim image As String = Path.Combine(Root, size.Width & ".jpg")
            Using bitmap As New Drawing.Bitmap(size.Width, size.Height)
                bitmap.Save(image, Drawing.Imaging.ImageFormat.Jpeg)
            End Using
            _2Print.Ribbon2.AddWatermarkImage(pdf, image & ".pdf", image)
            Dim reader As New PdfReader(image & ".pdf")
            Dim content As String = System.Text.Encoding.ASCII.GetString(reader.GetPageContent(1))
            reader.Close()
            Assert.StartsWith(If(size.Width = 400, "q" & vbLf & "q 400 0 0 600 97.5 121 cm", "q" & vbLf & "q 595 0 0 842 0 0 cm"), content)
        Next
    End Sub

    <Fact>
    Public Sub ParsersReadSubjectTypeSalesmanAndDiscount()
        CleanMachine()
        Dim ribbon = InstalledWord()
        Dim offer As String = File.ReadAllText(Sample)
        ' GetSubjet finds the project line. A direct order ("Direktauftrag") gets the prefix
        ' "Auftrag/Bestellung", and text without a known type falls back to "Angebot".
        Assert.Equal("Angebot Projekt MM-4711/Upd001", Invoke(ribbon, "GetSubjet", offer))
        Dim order As String = "Direktauftrag" & vbCr & "Auftrags-Nr: 12" & vbCr & "Projekt AB1-12/Upd002"
        Assert.Equal("Auftrag/Bestellung Projekt AB1-12/Upd002", Invoke(ribbon, "GetSubjet", order))
        Assert.Equal("Angebot", Invoke(ribbon, "GetSubjet", "Rechnung"))
        ' GetDocType maps a subject to its type and returns "unknown" when nothing matches.
        Assert.Equal("Auftrag", Invoke(ribbon, "GetDocType", "Auftrag/Bestellung Projekt AB1-12/Upd002"))
        Assert.Equal("unknown", Invoke(ribbon, "GetDocType", "Rechnung"))

        ' Four label forms are accepted: a colon followed by a space, a colon followed by a tab,
        ' or no colon at all. Name, mobile number and mail address follow the label.
        For Each label In {"Verkäufer: ", "Berater:" & vbTab, "Berater: ", "Ihr persönlicher Berater "}
            Dim salesman = CType(Invoke(ribbon, "GetSalesMan", "Mit freundlichen Grüßen" & vbCr & label & "Maria Posch. 0664/9876543 mp@lorvitia.at"), Dictionary(Of String, String))
            Assert.Equal("OK", salesman("Status"))
            Assert.Equal("Maria Posch", salesman("VerkauferName"))
            Assert.Equal("0664/9876543", salesman("VerkauferHandy"))
            Assert.Equal("mp@lorvitia.at", salesman("VerkauferMail"))
        Next
        ' Text without a salesman label yields the Status "ERROR" rather than an exception.
        Assert.Equal("ERROR", CType(Invoke(ribbon, "GetSalesMan", "ohne Verkäufer"), Dictionary(Of String, String))("Status"))
        ' A greeting that names a person is replaced by the generic salutation.
        Assert.Equal("Sehr geehrte Damen und Herren!", Invoke(ribbon, "GetAnrede", "Guten Tag, Herr Mustermann!"))

        ' Everything the document tells, at once.
        Dim info = Newtonsoft.Json.Linq.JObject.Parse(CStr(Invoke(ribbon, "GetAllDocumentInformation")))
        ' The customer mail comes back with a trailing semicolon, in the form of an address list.
        Assert.Equal("max.mustermann@kunde.at;", CStr(info("Kundenmail")))
        Assert.Equal("Max Mustermann", CStr(info("contactname")))
        Assert.Equal("Angebot Projekt MM-4711/Upd001", CStr(info("subject")))
        Assert.Equal("Maria Posch", CStr(info("salesmanname")))
        Assert.Equal(New Date(2026, 12, 10), CDate(info("datedocument")))

        ' GetPriceConditions returns the conditions it finds as one digit string, or "Fehler" when
        ' there are none.
        Assert.Equal("301050", Invoke(ribbon, "GetPriceConditions", offer))
        Assert.Equal("Fehler", Invoke(ribbon, "GetPriceConditions", "keine Konditionen"))
        ' 30 %, then 5 %, then 5 %: 36.8 % lies under the default 45 %, 25 % does not allow it.
        Assert.Equal(False, Invoke(ribbon, "ConditionsWarning", "301050"))
        ' MaxRabatt is private, so reflection sets it. A limit of 25 makes the same conditions
        ' exceed it.
        ribbon.GetType().GetField("MaxRabatt", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(ribbon, 25.0)
        Assert.Equal(True, Invoke(ribbon, "ConditionsWarning", "301050"))
        ' For unreadable conditions, ConditionsWarning shows a message and warns.
        Answer("Es konnten keine Konditionen gelesen werden.", "OK")
        Assert.Equal(True, Invoke(ribbon, "ConditionsWarning", "Fehler"))
        Assert.Equal(0, Unanswered)
    End Sub

End Class
