Imports System.Reflection

''' <summary>
''' Words: Check
''' </summary>
Public Class OptionsTests

    ''' <summary>
    ''' Creates a new options form and opens it with Show, which returns at once, so the caller can
    ''' fill controls and press buttons itself. The caller must close the form.
    ''' </summary>
    Private Shared Function ShowOptions() As _2Print.Optionen
        Dim options As New _2Print.Optionen()
        options.Show()
        Return options
    End Function

    <Fact>
    Public Sub OkSavesTheSettingsThatTheRibbonAndTheDialogReadBack()
        CleanMachine()
        ' Each name is both the name of a text box on the form and the key under which that
        ' product ID is stored. The same array therefore drives the input and the check of the
        ' saved values.
        Dim brochures As String() = {"Rubin", "Diamant_Titan", "Platin_Serie", "Platin_Blue"}
        Dim ribbon = InstalledWord()
        ' The reply is queued before the ribbon button is pressed because the form opens during
        ' that click. The reply fills the fields and confirms with Button1.
        Answer(Function(f) TypeOf f Is _2Print.Optionen, Sub(f)
                                                             Control(Of TextBox)(f, "TextBox3").Text = "5"
                                                             Control(Of TextBox)(f, "MaxRabattTxt").Text = "30"
                                                             Control(Of TextBox)(f, "Username").Text = "Erika Muster"
                                                             Control(Of TextBox)(f, "RegExt_Betreff").Text = "(Projekt \d+)"
                                                             Control(Of CheckBox)(f, "CheckBox4").Checked = True
                                                             For Each brochure As String In brochures
                                                                 Control(Of TextBox)(f, brochure).Text = brochure & "-ID"
                                                             Next
                                                             Control(Of System.Windows.Forms.Button)(f, "Button1").PerformClick()
                                                         End Sub)
        ' Saving ends with a notice that the settings were read again, and this second reply
        ' confirms it.
        Answer("Die Einstellungen wurden neue gelesen", "OK")
        Button(ribbon, "P2PrintOptionen").PerformClick()
        Assert.Equal(0, Unanswered)
        ' The change flag reads "0" once the ribbon has read the new values back. The cancel path
        ' leaves the same value.
        Assert.Equal("0", GetSetting("2Print", "Temp", "SettingsChanged"))
        ' The typed text "30" ends up as the Double 30 in the ribbon's MaxRabatt field, so the new
        ' discount limit applies without a restart.
        Assert.Equal(30.0, Field(Of Double)(ribbon, "MaxRabatt"))
        Assert.Equal("(Projekt \d+)", Field(Of String)(ribbon, "RegExt_Betreff"))
        ' CheckBox4 is the switch that the ribbon holds as OutlookTaskRemind.
        Assert.True(Field(Of Boolean)(ribbon, "OutlookTaskRemind"))
        Assert.Equal("Erika Muster", Field(Of String)(ribbon, "UserUsername"))
        ' The ribbon's ignore list equals the stored string split at each comma.
        Assert.Equal(Field(Of String())(ribbon, "IgnoreMailadresses"), Split(GetSetting("2Print", "PDF", "IgnoreMailadresseStr"), ","))
        Assert.Equal(brochures.Select(Function(b) b & "-ID"), brochures.Select(Function(b) GetSetting("2Print", "DALVAVAN_Produkte", b)))
        ' A second, new form shows the saved values. This proves they come from the stored
        ' settings and not from the form that was filled.
        Dim again = ShowOptions()
        Assert.Equal("5", Control(Of TextBox)(again, "TextBox3").Text)
        Assert.Equal("Erika Muster", Control(Of TextBox)(again, "Username").Text)
        Assert.True(Control(Of CheckBox)(again, "CheckBox4").Checked)
        ' ListBox1 shows the ignore addresses, and with this setup it holds 11 of them.
        Assert.Equal(11, Control(Of ListBox)(again, "ListBox1").Items.Count)
        again.Close()
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheSettingsUnchanged()
        CleanMachine()
        Dim ribbon = InstalledWord()
        Answer(Function(f) TypeOf f Is _2Print.Optionen, Sub(f)
                                                             Control(Of TextBox)(f, "MaxRabattTxt").Text = "30"
                                                             ' Button2 closes without saving, even though a new
                                                             ' discount limit was typed.
                                                             Control(Of System.Windows.Forms.Button)(f, "Button2").PerformClick()
                                                         End Sub)
        Button(ribbon, "P2PrintOptionen").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.Equal("0", GetSetting("2Print", "Temp", "SettingsChanged"))
        ' MaxRabatt keeps the default 45, although 30 was typed before cancelling.
        Assert.Equal("45", GetSetting("2Print", "PDF", "MaxRabatt"))
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub OkRefusesIncompleteInputAndSavesNothing()
        CleanMachine()
        InstalledWord()
        ' Each key is part of the message expected for one broken rule, and each value breaks that
        ' rule. Equal start and end dates count as invalid because the end must lie after the
        ' start.
        Dim refusals As New Dictionary(Of String, Action(Of Form)) From {
            {"keine der beiden Funktionen aktiviert", Sub(f) Control(Of CheckBox)(f, "CheckBox1").Checked = False},
            {"Bitte geben Sie zum Suchtext auch die Google Document ID an.", Sub(f) Control(Of TextBox)(f, "SearchStr2").Text = "Rollladen"},
            {"Das End-Datum muss NACH dem Startdatum liegen!", Sub(f) Control(Of DateTimePicker)(f, "GDoc4TimePickerBis").Value = Control(Of DateTimePicker)(f, "GDoc4TimePickerVon").Value},
            {"Geben Sie bitte Ihre Benutzerdaten VOLLSTÄNDIG an.", Sub(f) Control(Of TextBox)(f, "Mobiltelefon").Text = ""}}
        For Each refusal In refusals
            ' A new form for each case keeps one broken rule from carrying over into the next
            ' case.
            Dim options = ShowOptions()
            ' A real user name replaces the placeholder, so finding the stored placeholder
            ' "Vorname Nachname" afterwards proves that nothing was saved.
            Control(Of TextBox)(options, "Username").Text = "Erika Muster"
            refusal.Value.Invoke(options)
            ' Only the message about neither function being enabled is a question, and answering
            ' No keeps the form open. The other messages just need OK.
            Answer(refusal.Key, If(refusal.Key.StartsWith("keine"), "No", "OK"))
            Control(Of System.Windows.Forms.Button)(options, "Button1").PerformClick()
            Assert.Equal(0, Unanswered)
            ' A refused OK leaves the form visible, and the key names the failing case in the
            ' assertion message.
            Assert.True(options.Visible, refusal.Key)
            Assert.Equal("Vorname Nachname", GetSetting("2Print", "User", "Username"))
            options.Close()
        Next
        Dim noDiscount = ShowOptions()
        ' A discount limit of 0 counts as missing input and is refused with a request for a value.
        Control(Of TextBox)(noDiscount, "MaxRabattTxt").Text = "0"
        Answer("Geben Sie bitte einen Wert ein.", "OK")
        Control(Of System.Windows.Forms.Button)(noDiscount, "Button1").PerformClick()
        Assert.Equal(0, Unanswered)
        Assert.True(noDiscount.Visible)
        Assert.Equal("45", GetSetting("2Print", "PDF", "MaxRabatt"))
        ' The change flag must not read "1", because nothing was saved.
        Assert.NotEqual("1", GetSetting("2Print", "Temp", "SettingsChanged"))
        noDiscount.Close()
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub IgnoreListPatternsAndRegexLink()
        CleanMachine()
        InstalledWord()
        Dim options = ShowOptions()
        Dim list = Control(Of ListBox)(options, "ListBox1")
        Dim address = Control(Of TextBox)(options, "TextBox7")
        ' Button10 adds or deletes depending on its caption, which switches between "hinzufügen"
        ' and "löschen".
        Dim addOrDelete = Control(Of System.Windows.Forms.Button)(options, "Button10")
        address.Text = "einkauf@partner.at"
        ' Raising OnClick runs the click handlers without the visible-and-enabled check that
        ' PerformClick makes.
        Raise(addOrDelete, "OnClick", EventArgs.Empty)
        Assert.Contains("einkauf@partner.at", list.Items.Cast(Of String)())
        ' Text that is not an e-mail address is refused with a message and is not added to the
        ' list.
        address.Text = "kein Mailempfänger"
        Answer("entspricht keiner E-Mail Adresse", "OK")
        Raise(addOrDelete, "OnClick", EventArgs.Empty)
        Assert.DoesNotContain("kein Mailempfänger", list.Items.Cast(Of String)())
        list.SelectedItem = "einkauf@partner.at"
        ' A double click on an entry switches the button to delete mode. One click then removes
        ' that entry and switches back to adding.
        Raise(list, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("löschen", addOrDelete.Text)
        Raise(addOrDelete, "OnClick", EventArgs.Empty)
        Assert.DoesNotContain("einkauf@partner.at", list.Items.Cast(Of String)())
        Assert.Equal("hinzufügen", addOrDelete.Text)

        ' With both pattern fields empty, Button9 fills in the default patterns for e-mail
        ' addresses and offer numbers.
        Control(Of TextBox)(options, "RegExt_EMail").Text = ""
        Control(Of TextBox)(options, "RegexAngebotNr").Text = ""
        Raise(Control(Of System.Windows.Forms.Button)(options, "Button9"), "OnClick", EventArgs.Empty)
        Assert.Equal("\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*", Control(Of TextBox)(options, "RegExt_EMail").Text)
        Assert.Equal("(([A-Z]{2,3}|[A-Z]{2}|[A-Z]{2,3}\d|\d{2,3})(\d{6,8})\/(\d{6}))", Control(Of TextBox)(options, "RegexAngebotNr").Text)

        Dim link = Control(Of LinkLabel)(options, "LinkLabel1")
        ' The link handler is given the label's first link and opens the regex test page.
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
        Assert.Contains("https://regex101.com", Opened("regex101"))
        options.Close()
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub ChoosersFillTheirFields()
        CleanMachine()
        InstalledWord()
        Dim options = ShowOptions()
        Dim background As String = Path.Combine(SystemDrive, "2Print", "DALVAVANBriefkopfNEU.jpg")
        ' The chosen file is queued before Button3 is raised because the file dialog opens within
        ' the click. Its full path lands in TextBox1.
        Choose(background)
        Raise(Control(Of System.Windows.Forms.Button)(options, "Button3"), "OnClick", EventArgs.Empty)
        Assert.Equal(background, Control(Of TextBox)(options, "TextBox1").Text)
        ' TextBox2 is emptied first, so the assertion shows that the folder chooser filled it. Any
        ' existing folder passes the check.
        Control(Of TextBox)(options, "TextBox2").Text = ""
        Choose()
        Raise(Control(Of System.Windows.Forms.Button)(options, "Button4"), "OnClick", EventArgs.Empty)
        Assert.True(Directory.Exists(Control(Of TextBox)(options, "TextBox2").Text))
        Dim template As String = Path.Combine(SystemDrive, "2Print", "Angebot.html")
        Control(Of TextBox)(options, "TextBox4").Text = template
        ' Cancelling the template chooser leaves the path already typed into TextBox4 as it was.
        Choose(cancel:=True)
        Raise(Control(Of System.Windows.Forms.Button)(options, "Button5"), "OnClick", EventArgs.Empty)
        Assert.Equal(template, Control(Of TextBox)(options, "TextBox4").Text)
        options.Close()
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
    End Sub

End Class
