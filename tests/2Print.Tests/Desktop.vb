Imports System.Diagnostics
Imports System.Reflection
Imports Microsoft.Office.Tools.Ribbon

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a clean 2Print setup on this machine, the ribbon as the Word stand-in starts it,
''' and answers for the modal boxes and dialogs that a job shows.
''' </summary>
Public Module Desktop

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "2print-tests")
    Public ReadOnly SystemDrive As String = Path.Combine(Root, "c")
    Public ReadOnly OutlookFolder As String = Path.Combine(Root, "outlook")
    Public ReadOnly BrowserLog As String = Path.Combine(Root, "browser.log")
    Public ReadOnly DataFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    Public ReadOnly Prepared As String = Path.Combine(Path.GetTempPath(), "max.mustermann@kunde.at")
    Public ReadOnly Sample As String = Path.Combine(DataFolder, "Angebot_4711.txt")

    Public ReadOnly GoogleFolder As String = Path.Combine(Path.GetTempPath(), "2print-google-" & Process.GetCurrentProcess().Id)
    Public Const GoogleAddress As String = "http://127.0.0.1:18765"
    Public Const GoogleAccountsAddress As String = "http://localhost:18765"
    Public Const GooglePictureAddress As String = "http://127.0.0.2:18765"
    Private google As Process

    Private ReadOnly answers As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly waiting As New Dictionary(Of Form, Date)
    Private WithEvents watcher As Timer

    ''' <summary>A machine where 2Print never ran: no settings, no output, no mails.</summary>
    Public Sub CleanMachine()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-AT")
        Globalization.CultureInfo.DefaultThreadCurrentCulture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            DeleteSetting("2Print")
        Catch ex As Exception
        End Try
        For Each folder As String In {Root, Prepared}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        Directory.CreateDirectory(Path.Combine(SystemDrive, "2Print"))
        If Directory.Exists(GoogleFolder) Then
            For Each received As String In Directory.GetFiles(GoogleFolder, "*-*.*")
                File.Delete(received)
            Next
        End If
        File.Copy(Path.Combine(DataFolder, "DALVAVANBriefkopfNEU.jpg"), Path.Combine(SystemDrive, "2Print", "DALVAVANBriefkopfNEU.jpg"))
        Environment.SetEnvironmentVariable("SYSTEMDRIVE", SystemDrive)
        Environment.SetEnvironmentVariable("OUTLOOK_STUB_DIR", OutlookFolder)
        Environment.SetEnvironmentVariable("BROWSER_LOG", BrowserLog)
        Environment.SetEnvironmentVariable("BROWSER", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "browser")))
        answers.Clear()
        Seen.Clear()
        ' Each test answers from its own thread's message loop.
        If watcher IsNot Nothing Then watcher.Dispose()
        watcher = Nothing
    End Sub

    ''' <summary>
    ''' The Google stand-in runs for the whole test run (and ends with it); 2Print's settings point it there
    ''' and hold the client secret that the options' sign-in picked.
    ''' </summary>
    Public Sub UseGoogleStandIn()
        If google Is Nothing Then
            Dim server As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "Google", "bin", "Debug", "net48", "Google.exe"))
            google = Process.Start(New ProcessStartInfo("mono", """" & server & """ 18765 """ & GoogleFolder & """ " & Process.GetCurrentProcess().Id) With {.UseShellExecute = False})
            For i As Integer = 1 To 100
                Try
                    Using client As New Net.WebClient()
                        client.DownloadData(GooglePictureAddress & "/picture.png")
                    End Using
                    Exit For
                Catch ex As Net.WebException
                    Threading.Thread.Sleep(100)
                End Try
            Next
        End If
        SaveSetting("2Print", "GoogleAuth", "ApiBaseUrl", GoogleAddress)
        SaveSetting("2Print", "GoogleAuth", "AccountsBaseUrl", GoogleAccountsAddress)
        File.Copy(Path.Combine(Path.GetDirectoryName(google.StartInfo.Arguments.Split(""""c)(1)), "client_secret.json"),
                  Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "AppData", "Local", "BribeZa", "2Print", "client_secret_YOUR_CLIENT_ID.apps.googleusercontent.com.json"), True)
    End Sub

    ''' <summary>Runs the action with the Google stand-in, if it runs, held still: meanwhile it grants no consent.</summary>
    Public Sub WithGoogleHeld(action As Action)
        If google IsNot Nothing Then Process.Start(New ProcessStartInfo("kill", "-STOP " & google.Id) With {.UseShellExecute = False}).WaitForExit()
        Try
            action()
        Finally
            If google IsNot Nothing Then Process.Start(New ProcessStartInfo("kill", "-CONT " & google.Id) With {.UseShellExecute = False}).WaitForExit()
        End Try
    End Sub

    ''' <summary>Signs in to Google in the options dialog, as a user would.</summary>
    Public Sub SignIn()
        UseGoogleStandIn()
        Dim options As New _2Print.Optionen()
        options.Show()
        Raise(Control(Of System.Windows.Forms.Button)(options, "Button7"), "OnClick", EventArgs.Empty)
        options.Close()
    End Sub

    ''' <summary>
    ''' Answers the next file or folder dialog, once it has read its folder, with the file name (or, for a
    ''' folder, as it is) and OK, or with Cancel.
    ''' </summary>
    Public Sub Choose(Optional fileName As String = Nothing, Optional cancel As Boolean = False)
        Dim firstSeen As Date = Date.MaxValue
        Answer(Function(f)
                   If f.GetType().Name <> "DialogForm" Then Return False
                   If firstSeen = Date.MaxValue Then firstSeen = Now
                   Return Now - firstSeen > TimeSpan.FromSeconds(1.5)
               End Function,
               Sub(f)
                   Dim all As New List(Of Control)
                   Dim pending As New Queue(Of Control)({f})
                   Do While pending.Count > 0
                       For Each child As Control In pending.Dequeue().Controls
                           all.Add(child)
                           pending.Enqueue(child)
                       Next
                   Loop
                   If fileName IsNot Nothing Then all.OfType(Of ComboBox)().First(Function(c) c.Text.StartsWith("*.")).Text = fileName
                   all.OfType(Of System.Windows.Forms.Button)().First(Function(b) If(cancel, b.Text = "Cancel", b.Text = "Open" OrElse b.Text = "OK")).PerformClick()
               End Sub)
    End Sub

    Public Sub Raise(control As Control, eventMethod As String, args As EventArgs)
        control.GetType().GetMethod(eventMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {args})
    End Sub

    ''' <summary>What the Google stand-in wrote of one kind (draft, task, event), oldest first.</summary>
    Public Function GoogleItems(kind As String) As String()
        Return Directory.GetFiles(GoogleFolder, kind & "-*").OrderBy(Function(f) File.GetLastWriteTimeUtc(f)).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    ''' <summary>Starts Word on the document with the 2Print ribbon, as the Word stand-in does.</summary>
    Public Function StartWord(Optional document As String = Nothing) As RibbonBase
        Return WordStandIn.WordHost.Start(If(document, Sample))(0)
    End Function

    ''' <summary>The first start, with its welcome box and options dialog answered.</summary>
    Public Function InstalledWord(Optional document As String = Nothing) As RibbonBase
        Answer("Willkommen", "OK")
        Answer(Function(f) TypeOf f Is _2Print.Optionen, Sub(f) f.Close())
        StartWord(document)
        Answer("Administratorrechten", "Yes")
        Dim ribbon As RibbonBase = StartWord(document)
        Seen.Clear()
        Return ribbon
    End Function

    ''' <summary>What the browser stand-in was handed, once xdg-open has passed the target on.</summary>
    Public Function Opened(target As String) As String
        Dim log As String = ""
        For i As Integer = 1 To 100
            If File.Exists(BrowserLog) Then log = File.ReadAllText(BrowserLog)
            If log.Contains(target) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Return log
    End Function

    ''' <summary>The items the Outlook stand-in wrote, oldest first.</summary>
    Public Function OutlookItems(kind As String) As String()
        If Not Directory.Exists(OutlookFolder) Then Return {}
        Return Directory.GetFiles(OutlookFolder, kind & "-*.txt").OrderBy(Function(f) f).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    ''' <summary>Another document: the sample offer with some of its text replaced.</summary>
    Public Function Document(name As String, replace As String, [with] As String) As String
        Dim file As String = Path.Combine(Root, name)
        IO.File.WriteAllText(file, IO.File.ReadAllText(Sample).Replace(replace, [with]))
        Return file
    End Function

    Public Function Button(ribbon As RibbonBase, name As String) As RibbonButton
        Return ribbon.Tabs.SelectMany(Function(t) t.Groups).SelectMany(Function(g) g.Items).OfType(Of RibbonButton)().Single(Function(b) b.Name = name)
    End Function

    Public Function Field(Of T)(owner As Object, name As String) As T
        Return CType(owner.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), T)
    End Function

    ''' <summary>A control of the options dialog by its name.</summary>
    Public Function Control(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    Public Function Invoke(owner As Object, name As String, ParamArray args As Object()) As Object
        Return owner.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(owner, args)
    End Function

    ''' <summary>Answers the next message box whose text contains the words by clicking the button.</summary>
    Public Sub Answer(words As String, buttonText As String)
        Answer(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso BoxText(f).Contains(words),
               Sub(f) f.Controls.OfType(Of System.Windows.Forms.Button)().First(Function(b) b.Text = buttonText).PerformClick())
    End Sub

    ''' <summary>Answers the next form that fits with the action, once.</summary>
    Public Sub Answer(fits As Func(Of Form, Boolean), act As Action(Of Form))
        answers.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(fits, act))
        If watcher Is Nothing Then
            watcher = New Timer With {.Interval = 50}
            watcher.Start()
        End If
    End Sub

    Public ReadOnly Property Unanswered As Integer
        Get
            Return answers.Count
        End Get
    End Property

    Private Function BoxText(form As Form) As String
        Dim field = form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field Is Nothing, form.Text, CStr(field.GetValue(form)))
    End Function

    Private Sub Watch() Handles watcher.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not open.Visible Then Continue For
            Dim answer = answers.FirstOrDefault(Function(a) a.Key(open))
            If answer.Key Is Nothing Then
                ' A modal box or dialog that no test expects is recorded and, after a while, closed so that
                ' the test goes on and fails.
                If Not open.Modal Then Continue For
                If Not waiting.ContainsKey(open) Then
                    waiting(open) = Now
                ElseIf Now - waiting(open) > TimeSpan.FromSeconds(3) Then
                    Seen.Add(If(open.GetType().Name = "MessageBoxForm", BoxText(open), open.GetType().Name))
                    open.Close()
                End If
                Continue For
            End If
            answers.Remove(answer)
            ' A dialog such as a file dialog comes back as the same form the next time it is shown.
            waiting.Remove(open)
            answer.Value.Invoke(open)
            Exit For
        Next
    End Sub

End Module
