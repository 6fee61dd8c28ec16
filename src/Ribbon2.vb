Imports Microsoft.Office.Tools.Ribbon
Imports Google.Apis.Gmail.v1
Imports Google.Apis.Tasks.v1
Imports Google.Apis.Drive.v3
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Sheets.v4
Imports Google.Apis.Oauth2.v2
Public Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' OAuth scopes for the Google services, held in one array shared by every ribbon instance.
    ''' </summary>
    Shared Scopes As String() = {GmailService.Scope.GmailModify, GmailService.Scope.GmailCompose, GmailService.Scope.GmailSend, GmailService.Scope.GmailInsert, GmailService.Scope.GmailLabels, GmailService.Scope.MailGoogleCom, TasksService.Scope.Tasks, DriveService.Scope.Drive, CalendarService.Scope.Calendar, SheetsService.Scope.Drive, Oauth2Service.Scope.UserinfoEmail, Oauth2Service.Scope.UserinfoProfile}
    Shared ApplicationName As String = "2Print"

    Private Sub PDF_Click(sender As Object, e As RibbonControlEventArgs) Handles PDF.Click
        Call Save_and_MakePDF()
    End Sub

    Private Sub PDFMail_Click(sender As Object, e As RibbonControlEventArgs) Handles PDFMail.Click
        Call sendmail()
    End Sub

    ''' <summary>
    ''' Button4 prepares the current document for the collected send, and Button5 then sends all
    ''' prepared documents together with the current one.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As RibbonControlEventArgs) Handles Button4.Click
        Call createPDFmail()
    End Sub

    Private Sub Button5_Click(sender As Object, e As RibbonControlEventArgs) Handles Button5.Click
        Call sendcollectmail()
    End Sub


    Private Sub P2PrintOptionen_Click(sender As Object, e As RibbonControlEventArgs) Handles P2PrintOptionen.Click
        Call enterOptions()
    End Sub

    Private Sub Info_Click(sender As Object, e As RibbonControlEventArgs) Handles Info.Click
' Qualified with Global because the ribbon button field named Info would otherwise hide the Info
' procedure inside this class.
Call Global._2Print.Info()
    End Sub
   
    
    Private Sub DeaktInfo_Click(sender As Object, e As RibbonControlEventArgs) Handles DeaktInfo.Click
        ' This shows fixed text only and neither checks nor changes the admin mode.
        Call MsgBox("Der derzeit in Entwicklung befindliche Adminitrator-Modus dient der Freischaltung weiterer Funktionen von 2Print. Die weiteren Funktionen sind derzeit allerdings nicht verfügbar. Bitte stellen Sie sicher, dass eigene Dokumentenvorlagen nicht verändert werden. Jan")


    End Sub

    Private Sub Button1_Click(sender As Object, e As RibbonControlEventArgs) Handles Button1.Click

    End Sub

    Private Sub AngebviaGoogleDrive_Click(sender As Object, e As RibbonControlEventArgs) Handles AngebviaGoogleDrive.Click
        Call Savebutnosend()
    End Sub
    Private Sub Button3_Click(sender As Object, e As RibbonControlEventArgs) Handles Button3.Click

    End Sub

    Private Sub Button2_Click(sender As Object, e As RibbonControlEventArgs) Handles Button2.Click
    End Sub

End Class
