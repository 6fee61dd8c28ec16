' Checks whether a string parses as an email address, and handles a button that marks the settings
' as unchanged before closing the form.
Imports System.Net.Mail

Partial Public Class Optionen
    Inherits System.Windows.Forms.Form

    Public Function ValidateEmail(ByVal strCheck As String) As Boolean
        Try
            ' Only whether the MailAddress constructor throws matters; the parsed object is never
            ' used.
            Dim x As MailAddress = New MailAddress(strCheck)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error GoTo Err_
        ' Writes 0 to the SettingsChanged flag before closing; any error shows a message box and
        ' leaves through Ende_.
        SaveSetting("2Print", "Temp", "SettingsChanged", 0)
        Me.Close()
Ende_:
        Exit Sub
Err_:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Resume Ende_
    End Sub

End Class
