''' <summary>
''' Form class whose only shown handler, for Label1 clicks, has an empty body.
''' </summary>
Public Class PDFAusgabe

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
