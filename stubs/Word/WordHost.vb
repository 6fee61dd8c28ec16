' Stand-in for Word 2010 as the host of the 2Print add-in: opens a plain text file as the active document,
' creates ThisAddIn as Word's VSTO runtime would, lets it create its ribbon, raises the ribbon's Load and
' shows one window with the document and the 2Print tab.
Imports Microsoft.Office.Tools.Ribbon

Public Module WordHost

    <STAThread>
    Public Sub Main(args As String())
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: mono Word.exe <document.txt>")
            Environment.Exit(2)
        End If
        Application.EnableVisualStyles()
        Dim ribbons As RibbonBase() = Start(args(0))
        Application.Run(New WordWindow(ribbons))
    End Sub

    ''' <summary>
    ''' What Word does before its window shows: the document opens, the add-in starts and its ribbons load.
    ''' </summary>
    Public Function Start(documentFile As String) As RibbonBase()
        ShellExecute.Install()
        Microsoft.Office.Interop.Word.Application.Running = New Microsoft.Office.Interop.Word.Application(documentFile)
        Dim addIn As New _2Print.ThisAddIn(New Microsoft.Office.Tools.Word.ApplicationFactory())
        Dim ribbons As RibbonBase() = addIn.CreateRibbonObjects()
        For Each ribbon As RibbonBase In ribbons
            ribbon.RaiseLoad()
        Next
        Return ribbons
    End Function

End Module
