' Ribbon2 is the Word ribbon for 2Print. Each ribbon button's Click event is forwarded straight to
' a routine such as Save_and_MakePDF or sendmail, so the handlers hold no logic of their own. The
' class fields hold the Google API scopes, the user settings, product flags and Google file IDs
' that those routines share. ErrReason records why loading disabled features.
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
    ''' One shared OAuth scope list covering Gmail (modify, compose, send, insert, labels and full
    ''' mail), Tasks, Drive, Calendar and the user's email and profile. Sheets contributes only its
    ''' Drive scope. Any consent requested with this array covers all of these services at once.
    ''' </summary>
    Shared Scopes As String() = {GmailService.Scope.GmailModify, GmailService.Scope.GmailCompose, GmailService.Scope.GmailSend, GmailService.Scope.GmailInsert, GmailService.Scope.GmailLabels, GmailService.Scope.MailGoogleCom, TasksService.Scope.Tasks, DriveService.Scope.Drive, CalendarService.Scope.Calendar, SheetsService.Scope.Drive, Oauth2Service.Scope.UserinfoEmail, Oauth2Service.Scope.UserinfoProfile}
    ''' <summary>
    ''' Shared, so every Ribbon2 instance sees the same application name string.
    ''' </summary>
    Shared ApplicationName As String = "2Print"

    ''' <summary>
    ''' The user's settings as LoadUserSettings reads them.
    ''' </summary>
    Private UserKalkulant As Boolean
    Private Background, Outputpath, PathVorlage, PathVorlageAuftrag, AdditionalDoc, PDFActive, UseGoogleCalendarInsteadofGoogleTasks As String
    Private DaysToRemind, LenghWordSelection1, LenghWordSelection2 As Integer
    Private OutlookTaskRemind As Boolean
    Private MaxRabatt As Double
    Private IgnoreMailadresses() As String
    Private AdditionalDocument_StartDate, AdditionalDocument_EndDate As Date
    Private VerkauferMail_Placeholder, VerkauferName_Placeholder, VerkauferHandy_Placeholder As String
    Private RegExt_EMail, RegExt_Betreff, RegExt_DocDate As String
    Private KeyWord1_Auftrag, KeyWord2_Auftrag, KeyWord1_Angebot, KeyWord2_Angebot As String
    Private GoogleDriveAddAdditionalDoc_SearchStr1, GoogleDriveAddAdditionalDoc_SearchStr2, GoogleDriveAddAdditionalDoc_SearchStr3, GoogleDriveAddAdditionalDoc_SearchStr4 As String
    Private GoogleDriveAddAdditionalDoc1, GoogleDriveAddAdditionalDoc2, GoogleDriveAddAdditionalDoc3, GoogleDriveAddAdditionalDoc4 As String
    ''' <summary>
    ''' Each product flag from VET through One has a matching Google file ID string here or on the
    ''' next line. OneApp is the only flag in that list without one.
    ''' </summary>
    Private VET_GoogleFileIDstr, BET_GoogleFileIDstr, MET_GoogleFileIDstr, NEVOS_GoogleFileIDstr, VITAS_GoogleFileIDstr, Opal_GoogleFileIDstr, Opal_Alu_GoogleFileIDstr, Topas_Serie_GoogleFileIDstr As String
    Private Safir_Serie_GoogleFileIDstr, SafirBlue_GoogleFileIDstr, Diamant_Titan_GoogleFileIDstr, Platin_Serie_GoogleFileIDstr, Platin_Blue_GoogleFileIDstr, Rubin_GoogleFileIDstr, One_GoogleFileIDstr As String
    Private UserUsername, UserFestnetztelefon, UserMobiltelefon, UserEMailAdresse As String
    Private Placeholder_UserUsername, Placeholder_UserFestnetztelefon, Placeholder_UserMobiltelefon, Placeholder_UserEMailAdresse As String
    Private HTML_Abschnitt_GoogleDrive_START, HTML_Abschnitt_GoogleDrive_ENDE, HTML_Abschnitt_Kalkulant_START, HTML_Abschnitt_Kalkulant_ENDE As String

    ''' <summary>
    ''' Products found in the document (GetDalvavanProducts) and additional documents (GetAdditionalProducts).
    ''' </summary>
    Private VET, BET, MET, NEVOS, VITAS, Opal, Opal_Alu, Topas_Serie, Safir_Serie, SafirBlue, Diamant_Titan, Platin_Serie, Platin_Blue, Rubin, One, OneApp As Boolean
    Private GAddDoc1, GAddDoc2, GAddDoc3, GAddDoc4 As Boolean

    ''' <summary>
    ''' Why Ribbon2_Load disabled features: 1 administrator, 2 Word version, 3 both.
    ''' </summary>
    Private ErrReason As Integer

    ''' <summary>
    ''' Saves the document and produces a PDF via Save_and_MakePDF.
    ''' </summary>
    Private Sub PDF_Click(sender As Object, e As RibbonControlEventArgs) Handles PDF.Click
        Call Save_and_MakePDF()
    End Sub

    ''' <summary>
    ''' Sends mail through sendmail.
    ''' </summary>
    Private Sub PDFMail_Click(sender As Object, e As RibbonControlEventArgs) Handles PDFMail.Click
        Call sendmail()
    End Sub

    ''' <summary>
    ''' Button4 keeps its generic name; its click runs createPDFmail.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As RibbonControlEventArgs) Handles Button4.Click
        Call createPDFmail()
    End Sub

    ''' <summary>
    ''' Button5 likewise keeps a generic name and runs sendcollectmail.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As RibbonControlEventArgs) Handles Button5.Click
        Call sendcollectmail()
    End Sub


    ''' <summary>
    ''' Opens the options dialog through enterOptions.
    ''' </summary>
    Private Sub P2PrintOptionen_Click(sender As Object, e As RibbonControlEventArgs) Handles P2PrintOptionen.Click
        Call enterOptions()
    End Sub

    Private Sub Info_Click(sender As Object, e As RibbonControlEventArgs) Handles Info.Click
' The Global prefix is needed because a bare Info here would resolve to the ribbon control field
' named Info rather than the root-namespace routine.
Call Global._2Print.Info()
    End Sub
   
    
    ''' <summary>
    ''' This method has no Handles clause, so nothing in this class attaches it to a control. It
    ''' only shows a fixed message about the administrator mode and returns.
    ''' </summary>
    Private Sub DeaktInfoAdminMode(sender As Object, e As RibbonControlEventArgs)
        Call MsgBox("Der derzeit in Entwicklung befindliche Adminitrator-Modus dient der Freischaltung weiterer Funktionen von 2Print. Die weiteren Funktionen sind derzeit allerdings nicht verfügbar. Bitte stellen Sie sicher, dass eigene Dokumentenvorlagen nicht verändert werden. Jan")


    End Sub

    ''' <summary>
    ''' Runs Savebutnosend, which by its name saves without sending.
    ''' </summary>
    Private Sub AngebviaGoogleDrive_Click(sender As Object, e As RibbonControlEventArgs) Handles AngebviaGoogleDrive.Click
        Call Savebutnosend()
    End Sub

End Class
