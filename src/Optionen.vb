' Windows Forms options dialog whose shared fields hold the Google OAuth scopes (Gmail, Tasks,
' Drive, Calendar, Sheets, user email and profile) and an application name; the constructor only
' builds the controls and Dispose only tears them down.
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Services
Imports Google.Apis.Calendar.v3
Imports Google.Apis.Calendar.v3.Data
Imports Google.Apis.Tasks.v1
Imports Google.Apis.Tasks.v1.Data
Imports Google.Apis.Drive.v3
Imports Google.Apis.Drive.v3.Data
Imports System.Threading

Imports Google.Apis.Sheets.v4
Imports Google.Apis.Sheets.v4.Data

Imports System.Net.Mail

Imports Newtonsoft.Json
Imports Google.Apis.Gmail.v1
Imports Google.Apis.Gmail.v1.Data

Imports Google.Apis.Util.Store

Partial Public Class Optionen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Shared Scopes() As String = {GmailService.Scope.GmailCompose, GmailService.Scope.GmailSend, TasksService.Scope.Tasks, DriveService.Scope.Drive, CalendarService.Scope.Calendar, SheetsService.Scope.Drive, Google.Apis.Oauth2.v2.Oauth2Service.Scope.UserinfoEmail, Google.Apis.Oauth2.v2.Oauth2Service.Scope.UserinfoProfile}
    ''' <summary>
    ''' Shared, so every instance of the form sees this one name and the one Scopes array above.
    ''' </summary>
    Private Shared ApplicationName As String = "2Print"

    ''' <summary>
    ''' Controls exist only after InitializeComponent returns, so any setup added here must follow
    ''' that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, where managed objects must not be touched,
            ' and components may be Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still released if disposing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
