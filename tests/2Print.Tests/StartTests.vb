Public Class StartTests

    <Fact>
    Public Sub FirstStartWritesDefaultsWelcomesAndShowsOptions()
        CleanMachine()
        Dim optionsShown As Boolean
        Answer("Willkommen", "OK")
        Answer(Function(f) TypeOf f Is _2Print.Optionen, Sub(f)
                                                             optionsShown = True
                                                             f.Close()
                                                         End Sub)
        StartWord()
        Assert.Equal(0, Unanswered)
        Assert.True(optionsShown)
        Assert.Equal("12", GetSetting("2Print", "PDF", "DaysToRemind"))
        Assert.Equal("OK", GetSetting("2Print", "Install", "Install"))
        Assert.EndsWith("PDF_Ausgabe", GetSetting("2Print", "PDF", "OutputPath"))
    End Sub

End Class
