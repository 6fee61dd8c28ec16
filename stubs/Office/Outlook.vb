' Stand-in for Microsoft.Office.Interop.Outlook (Outlook itself is not rebuilt): Display of a mail and
' Save of an appointment write the item with all its fields and attachment paths as a text file into the
' folder that the environment variable OUTLOOK_STUB_DIR names, so a run can be checked.
Namespace Microsoft.Office.Interop.Outlook
    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
    End Enum
    Public Enum OlBodyFormat
        olFormatUnspecified = 0
        olFormatPlain = 1
        olFormatHTML = 2
        olFormatRichText = 3
    End Enum

    Public Class Application
        Public Function CreateItem(ItemType As OlItemType) As Object
            If ItemType = OlItemType.olAppointmentItem Then Return New AppointmentItem()
            Return New MailItem()
        End Function
        ''' <summary>
        ''' This stub always gives Nothing, which Outlook gives only while no explorer or inspector
        ''' window is open.
        ''' </summary>
        Public Function ActiveWindow() As Object
            Return Nothing
        End Function
        Friend Shared Sub WriteItem(kind As String, fields As String)
            Dim folder As String = Environment.GetEnvironmentVariable("OUTLOOK_STUB_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath(), "outlook")
            Directory.CreateDirectory(folder)
            File.WriteAllText(Path.Combine(folder, kind & "-" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & "-" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".txt"), fields)
        End Sub
    End Class

    Public Class Attachments
        Public ReadOnly Property Paths As New List(Of String)
        Public Function Add(Source As String) As Object
            Paths.Add(Source)
            ' This stub gives back the path it was given, where Outlook returns the new Attachment
            ' object.
            Return Source
        End Function
    End Class

    Public Class MailItem
        Public Property [To] As String
        Public Property Subject As String
        Public Property Categories As String
        Public Property BodyFormat As OlBodyFormat
        Public Property HTMLBody As String
        Public Property DeferredDeliveryTime As Date
        Public ReadOnly Property Attachments As New Attachments
        Public Sub Display()
            Application.WriteItem("mail", "To: " & [To] & vbLf & "Subject: " & Subject & vbLf & "Categories: " & Categories & vbLf &
                                  "BodyFormat: " & BodyFormat.ToString() & vbLf & "DeferredDeliveryTime: " & DeferredDeliveryTime.ToString("yyyy-MM-dd HH:mm:ss") & vbLf &
                                  String.Concat(Attachments.Paths.ConvertAll(Function(p) "Attachment: " & p & vbLf)) & vbLf & HTMLBody)
        End Sub
    End Class

    ''' <summary>A new appointment starts at the next half hour and lasts 30 minutes, as in Outlook.</summary>
    Public Class AppointmentItem
        Public Property Subject As String
        Public Property Start As Date = Date.Today.AddMinutes(Math.Ceiling(DateTime.Now.TimeOfDay.TotalMinutes / 30) * 30)
        Public Property [End] As Date = Start.AddMinutes(30)
        Public Property Body As String
        Public Property Categories As String
        Public Property ReminderMinutesBeforeStart As Integer
        Public Sub Save()
            Application.WriteItem("appointment", "Subject: " & Subject & vbLf & "Start: " & Start.ToString("yyyy-MM-dd HH:mm:ss") & vbLf &
                                  "End: " & [End].ToString("yyyy-MM-dd HH:mm:ss") & vbLf & "Categories: " & Categories & vbLf &
                                  "ReminderMinutesBeforeStart: " & ReminderMinutesBeforeStart & vbLf & vbLf & Body)
        End Sub
    End Class
End Namespace
