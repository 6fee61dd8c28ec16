' Stand-in for the Google API packages that NuGet does not serve here (Gmail v1, Tasks v1, Calendar v3,
' Sheets v4): only the scope constants 2Print reads, with Google's real scope addresses.
Namespace Google.Apis.Gmail.v1
    ''' <summary>
    ''' Only the Scope constants exist here; the real service classes are also API clients, with
    ''' resources such as GmailService.Users.
    ''' </summary>
    Public Class GmailService
        Public Class Scope
            Public Const MailGoogleCom As String = "https://mail.google.com/"
            Public Const GmailModify As String = "https://www.googleapis.com/auth/gmail.modify"
            Public Const GmailCompose As String = "https://www.googleapis.com/auth/gmail.compose"
            Public Const GmailSend As String = "https://www.googleapis.com/auth/gmail.send"
            Public Const GmailInsert As String = "https://www.googleapis.com/auth/gmail.insert"
            Public Const GmailLabels As String = "https://www.googleapis.com/auth/gmail.labels"
        End Class
    End Class
End Namespace
Namespace Google.Apis.Gmail.v1.Data
End Namespace

Namespace Google.Apis.Tasks.v1
    Public Class TasksService
        Public Class Scope
            Public Const Tasks As String = "https://www.googleapis.com/auth/tasks"
        End Class
    End Class
End Namespace
Namespace Google.Apis.Tasks.v1.Data
End Namespace

Namespace Google.Apis.Calendar.v3
    Public Class CalendarService
        Public Class Scope
            Public Const Calendar As String = "https://www.googleapis.com/auth/calendar"
        End Class
    End Class
End Namespace
Namespace Google.Apis.Calendar.v3.Data
End Namespace

Namespace Google.Apis.Sheets.v4
    Public Class SheetsService
        Public Class Scope
            Public Const Drive As String = "https://www.googleapis.com/auth/drive"
        End Class
    End Class
End Namespace
Namespace Google.Apis.Sheets.v4.Data
End Namespace
