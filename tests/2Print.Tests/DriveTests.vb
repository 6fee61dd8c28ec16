Imports Newtonsoft.Json.Linq

''' <summary>
''' Each test starts from CleanMachine and an installed Word, then reads the outcome back from
''' drive.json, the recorded Google items and the stored settings.
''' </summary>
Public Class DriveTests

    ''' <summary>
    ''' Rereads drive.json on every call, so each query sees the entries as they stand after the
    ''' last click, not a copy taken earlier in the test.
    ''' </summary>
    Private Shared Function Drive() As JArray
        Return JArray.Parse(File.ReadAllText(Path.Combine(GoogleFolder, "drive.json")))
    End Function

    ''' <summary>
    ''' Picks every Drive entry whose parents list contains folderId and returns the entry names
    ''' sorted, so a folder's contents can be compared with a fixed array whatever the upload order.
    ''' </summary>
    Private Shared Function InFolder(folderId As String) As String()
        Return Drive().Where(Function(f) f("parents").Values(Of String).Contains(folderId)).Select(Function(f) CStr(f("name"))).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' Signs in and stores both the HTML body template and the shared folder ID before StartWord
    ''' runs; the ribbon returned by InstalledWord is not used.
    ''' </summary>
    Private Shared Function DriveWord(Optional document As String = Nothing) As Microsoft.Office.Tools.Ribbon.RibbonBase
        Dim ribbon = InstalledWord(document)
        SignIn()
        ' The template holds the Drive section markers around a link to XXXLINKXXX. The expected
        ' body in the first test shows the markers gone and XXXLINKXXX replaced by the Drive
        ' folder address.
        File.WriteAllText(Path.Combine(Root, "angebot.html"), "<html><body><!--ABSCHNITT_GOOGLEDRIVE<a href=""XXXLINKXXX"">Ihr Angebot</a>--><!--ABSCHNITT_GOOGLEDRIVE_ENDE--></body></html>")
        SaveSetting("2Print", "PDF", "Angebot_HTML_body", Path.Combine(Root, "angebot.html"))
        SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "0A2PrintSharedFolder")
        Return StartWord(document)
    End Function

    <Fact>
    Public Sub OfferViaDriveSharesAFolderWithThePdfAndItsBrochures()
        CleanMachine()
        Dim ribbon = DriveWord()
        ' The brochure lookup that each Drive job starts on a thread of its own, here finished beforehand.
        Invoke(ribbon, "GetDalvavanProduct_GoogleDriveFileIDstr")
        ' After the lookup, the Drive ID of Opal.pdf must be stored under the product settings,
        ' keyed by the brochure name Opal.
        Dim opal As String = Drive().Single(Function(f) CStr(f("name")) = "Opal.pdf")("id").ToString()
        Assert.Equal(opal, GetSetting("2Print", "DALVAVAN_Produkte", "Opal"))
        ribbon = StartWord()
        ' A shared folder that Drive does not know: no customer folder, so no draft either.
        SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "gibt-es-nicht")
        ' Unanswered staying at 0 afterwards confirms this prompt really came up for the unknown
        ' shared folder.
        Answer("Der Google Drive Ordner konnte nicht erstellt werden", "OK")
        Button(ribbon, "AngebviaGoogleDrive").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.Empty(GoogleItems("draft"))
        SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "0A2PrintSharedFolder")
        DeleteSetting("2Print", "PDF", "OutlookTask")
        Button(ribbon, "AngebviaGoogleDrive").PerformClick()
        Assert.Empty(Seen)
        ' The last folder-type entry is taken as the customer folder this click created; its name
        ' begins with the customer name.
        Dim folder = Drive().Cast(Of JObject)().Last(Function(f) CStr(f("mimeType")) = "application/vnd.google-apps.folder")
        Assert.StartsWith("Max Mustermann - Angebot - ", CStr(folder("name")))
        Assert.Equal({"0A2PrintSharedFolder"}, folder("parents").Values(Of String).ToArray())
        ' The first permission is of type anyone, which is what lets the mailed folder link open
        ' for the recipient.
        Assert.Equal("anyone", CStr(folder("permissions")(0)("type")))
        ' The folder holds the uploaded offer, stored under the customer's name, plus the Opal and
        ' VET_Innentuer brochures the document selected.
        Assert.Equal({"Max Mustermann", "Opal.pdf", "VET_Innentuer.pdf"}, InFolder(CStr(folder("id"))))
        ' The local Drive copy is named with a prefix and the customer name, and its bytes must
        ' equal the PDF written to PDF_Ausgabe.
        Dim uploaded As String = Directory.GetFiles(Path.Combine(GoogleFolder, "drive"), "*-Max Mustermann").Single()
        Assert.Equal(File.ReadAllBytes(Path.Combine(SystemDrive, "2Print", "PDF_Ausgabe", "Angebot_4711.txtBG.pdf")), File.ReadAllBytes(uploaded))
        Dim draft As String = GoogleItems("draft").Last()
        ' The HTML part is the first run of non-space characters after "base64" and a blank line
        ' in the draft text, decoded from Base64 as UTF-8.
        Dim body As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Text.RegularExpressions.Regex.Match(draft, "base64\n\n(\S+)").Groups(1).Value))
        Assert.Equal("<html><body><p>Sehr geehrter Herr Mustermann!</p><a href=""https://drive.google.com/drive/folders/" & CStr(folder("id")) & """>Ihr Angebot</a></body></html>", body)
        ' The folder link takes the place of an attachment, so the draft carries none.
        Assert.DoesNotContain("attachment", draft)
        Assert.Contains("mail.google.com/mail/u/0/#drafts/t", Opened("#drafts/"))
        ' The output folder keeps only the offer PDF after the upload.
        Assert.Equal({"Angebot_4711.txtBG.pdf"}, Directory.GetFiles(Path.Combine(SystemDrive, "2Print", "PDF_Ausgabe")).Select(Function(f) Path.GetFileName(f)).ToArray())
        ' The Opal flag set for this run is false again once the run ends.
        Assert.False(Field(Of Boolean)(ribbon, "Opal"))
    End Sub

    <Fact>
    Public Sub CollectedOffersGoThroughOneSharedFolderAndTheDraftIsUpdated()
        CleanMachine()
        Dim ribbon = DriveWord()
        Answer("Für den Versand vorbereitet!", "OK")
        ' Button4 prepares the current offer for collected sending. The renaming below gives it
        ' the name the folder listing must later show.
        Button(ribbon, "Button4").PerformClick()
        File.Move(Path.Combine(Prepared, "Angebot_4711.txtBG.pdf"), Path.Combine(Prepared, "Angebot_4700.txtBG.pdf"))
        Invoke(ribbon, "GetDalvavanProduct_GoogleDriveFileIDstr")
        File.WriteAllText(Path.Combine(Root, "Prospekt.pdf"), "Prospekt")
        ' The additional document is copied among the prepared files, as the check after the
        ' failed run shows.
        SaveSetting("2Print", "PDF", "AdditionalDocument", Root & "\Prospekt.pdf")
        SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "gibt-es-nicht")
        ribbon = StartWord()
        ' Without its Drive folder the run stops and keeps the prepared documents, the additional one
        ' copied among them; the next run goes through.
        Answer("Der Google Drive Ordner konnte nicht erstellt werden", "OK")
        Button(ribbon, "Button3").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.True(File.Exists(Path.Combine(Prepared, "Angebot_4700.txtBG.pdf")))
        Assert.True(File.Exists(Path.Combine(Prepared, "Prospekt.pdf")))
        SaveSetting("2Print", "PDF", "GoogleDriveSharedFolderID", "0A2PrintSharedFolder")
        DeleteSetting("2Print", "PDF", "OutlookTask")
        Button(ribbon, "Button3").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
        Dim folder = Drive().Cast(Of JObject)().Last(Function(f) CStr(f("mimeType")) = "application/vnd.google-apps.folder")
        ' The single shared folder holds the prepared offer, the additional Prospekt.pdf and both
        ' brochures.
        Assert.Equal({"Angebot_4700.txtBG.pdf", "Opal.pdf", "Prospekt.pdf", "VET_Innentuer.pdf"}, InFolder(CStr(folder("id"))).Select(Function(n) Path.GetFileName(n)).OrderBy(Function(n) n).ToArray())
        ' A collected run makes exactly one draft, and that draft links to this folder.
        Dim draft As String = GoogleItems("draft").Single()
        Assert.Contains("drive.google.com/drive/folders/" & CStr(folder("id")), Text.Encoding.UTF8.GetString(Convert.FromBase64String(Text.RegularExpressions.Regex.Match(draft, "base64\n\n(\S+)").Groups(1).Value)))
        ' Only the successful run removes the Prepared folder; the failed one above leaves it in
        ' place.
        Assert.False(Directory.Exists(Prepared))
        Assert.Contains("mail.google.com/mail/u/0/#drafts/t", Opened("#drafts/"))
    End Sub

    <Fact>
    Public Sub OptionsCheckTheBrochureIdsOnDrive()
        CleanMachine()
        InstalledWord()
        SignIn()
        Dim options As New _2Print.Optionen()
        options.Show()
        ' Enters the real Drive ID of VET_Innentuer.pdf, so the first check finds the file.
        Control(Of TextBox)(options, "VET").Text = Drive().Single(Function(f) CStr(f("name")) = "VET_Innentuer.pdf")("id").ToString()
        ' A token that expired half a minute ago is refreshed first.
        Dim expired As String = GetSetting("2Print", "GoogleAuth", "access_token")
        SaveSetting("2Print", "GoogleAuth", "expires_in_datetime", CStr(Now.AddSeconds(-30)))
        Answer("Die Datei ist gültig und wurde auf Google Drive gefunden!", "OK")
        Raise(Control(Of LinkLabel)(options, "LinkLabel2"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        ' The stored access token differs from the one read before the check, so the check
        ' refreshed it.
        Assert.NotEqual(expired, GetSetting("2Print", "GoogleAuth", "access_token"))
        Control(Of TextBox)(options, "VET").Text = "gibt-es-nicht"
        Answer("ACHTUNG: Die Datei wurde nicht auf Google Drive gefunden!", "OK")
        Raise(Control(Of LinkLabel)(options, "LinkLabel2"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        ' The first start stored placeholders for the other fourteen brochures.
        Answer("Es gibt 15 Datei(en) die nicht gefunden wurde(n).", "OK")
        Raise(Control(Of LinkLabel)(options, "LinkLabel20"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        options.Close()
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub DocumentTextSelectsTheBrochures()
        CleanMachine()
        InstalledWord()
        Dim ribbon = StartWord(Document("Produkte.txt", "Opal - Fenster", "platin - fenster, F001 Fixfenster BLUE, Safir Pure - Türen, Rollladen"))
        ' Additional documents 1 and 4 both search for "Rollladen", which the document text
        ' contains. Only document 4 gets a date window: yesterday to tomorrow.
        SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr1", "Rollladen")
        SaveSetting("2Print", "PDF", "GoogleDriveAddAdditionalDoc_SearchStr4", "Rollladen")
        SaveSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_StartDate", CStr(Today.AddDays(-1)))
        SaveSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_EndDate", CStr(Today.AddDays(1)))
        Invoke(ribbon, "LoadUserSettings")
        Invoke(ribbon, "GetDalvavanProducts")
        Invoke(ribbon, "GetAdditionalProducts")
        ' A Blue brochure needs its series and its BLUE item; Safir Pure alone is only the series.
        Assert.Equal({True, True, True, False, True, False, True, True},
                     {"Platin_Serie", "Platin_Blue", "Safir_Serie", "SafirBlue", "VET", "Opal", "GAddDoc1", "GAddDoc4"}.Select(Function(flag) Field(Of Boolean)(ribbon, flag)).ToArray())
        Invoke(ribbon, "RestoreProducts")
        ' With the start date moved to tomorrow, today falls outside the window for document 4.
        ' Document 1 has no dates and stays selected.
        SaveSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_StartDate", CStr(Today.AddDays(1)))
        Invoke(ribbon, "GetAdditionalProducts")
        Assert.True(Field(Of Boolean)(ribbon, "GAddDoc1"))
        Assert.False(Field(Of Boolean)(ribbon, "GAddDoc4"))
        ' Without stored dates the window is the one the options show: from today for seven days.
        DeleteSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_StartDate")
        DeleteSetting("2Print", "PDF", "AdditionalDocument_GoogleDriveAddAdditionalDoc4_EndDate")
        Invoke(ribbon, "GetAdditionalProducts")
        Assert.True(Field(Of Boolean)(ribbon, "GAddDoc4"))
    End Sub

End Class
