''' <summary>
''' Checks start-up on a cleaned machine, both the first start with no settings and later starts
''' after installation. On the first start the user is greeted, the options form is shown and
''' confirmed with OK, the default settings are written and the product page is opened. A PDF job
''' right after that proves the new settings are in force. Later starts load the settings into the
''' ribbon and settle administrator mode through the AdminUsers setting, where "-1" means agreed and
''' 0 means ask again.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartWritesDefaultsWelcomesAndShowsOptions()
        CleanMachine()
        Dim optionsShown As Boolean
        ' Both replies are queued before StartWord because the welcome message and the options
        ' form appear during start-up.
        Answer("Willkommen", "OK")
        Answer(Function(f) TypeOf f Is _2Print.Optionen, Sub(f)
                                                             optionsShown = True
                                                             Control(Of System.Windows.Forms.Button)(f, "Button1").PerformClick()
                                                         End Sub)
        Dim ribbon = StartWord()
        Assert.Equal(0, Unanswered)
        Assert.True(optionsShown)
        Assert.Equal("12", GetSetting("2Print", "PDF", "DaysToRemind"))
        Assert.Equal("OK", GetSetting("2Print", "Install", "Install"))
        Assert.EndsWith("PDF_Ausgabe", GetSetting("2Print", "PDF", "OutputPath"))
        Assert.Contains("http://www.calnemex.co.at/php/2print.php", Opened("2print.php"))
        ' The settings just confirmed hold for this session's jobs.
        Button(ribbon, "PDF").PerformClick()
        Assert.True(File.Exists(Path.Combine(SystemDrive, "2Print", "PDF_Ausgabe", "Angebot_4711.txtBG.pdf")))
        Assert.Empty(Seen)
    End Sub

    <Fact>
    Public Sub LaterStartsLoadTheSettingsAndAskAboutAdministratorMode()
        CleanMachine()
        Dim ribbon = InstalledWord()
        Assert.Equal(SystemDrive & "\2Print\PDF_Ausgabe", Field(Of String)(ribbon, "Outputpath"))
        Assert.Equal(31000, Field(Of Integer)(ribbon, "LenghWordSelection2"))
        Assert.False(Button(ribbon, "AngebviaGoogleDrive").Enabled)
        Assert.False(Button(ribbon, "Button3").Enabled)
        Assert.True(Button(ribbon, "PDF").Enabled)
        ' AdminUsers "-1" is the stored agreement, so the next administrator start does not ask
        ' again.
        Assert.Equal("-1", GetSetting("2Print", "PDF", "AdminUsers"))

        ' Once agreed, later administrator starts only mark the mode.
        ribbon = StartWord()
        Assert.True(Button(ribbon, "DeaktInfo").Visible)
        ' An odd ErrReason marks administrator mode, which matches the values 1 and 3 used in the
        ' ribbon tests.
        Assert.Equal(1, Field(Of Integer)(ribbon, "ErrReason") Mod 2)

        ' Declining switches the PDF buttons off.
        SaveSetting("2Print", "PDF", "AdminUsers", 0)
        ' Setting AdminUsers back to 0 makes the start ask again, and answering No disables the
        ' PDF export buttons.
        Answer("Administratorrechten", "No")
        ribbon = StartWord()
        Assert.False(Button(ribbon, "PDF").Enabled)
        Assert.False(Button(ribbon, "PDFMail").Enabled)
        Assert.Equal(0, Unanswered)
        Assert.Empty(Seen)
    End Sub

End Class
