''' <summary>
''' The add-in class that Word's VSTO runtime creates: it receives the runtime's factory, makes it
''' known through Globals and creates the add-in's ribbon.
''' </summary>
Public Class ThisAddIn

    Public Sub New(factory As Microsoft.Office.Tools.Word.ApplicationFactory)
        Globals.Factory = factory
        Globals.ThisAddIn = Me
    End Sub

    Public Function CreateRibbonObjects() As Microsoft.Office.Tools.Ribbon.RibbonBase()
        Return {New Ribbon2()}
    End Function

End Class

Friend NotInheritable Class Globals
    Friend Shared Factory As Microsoft.Office.Tools.Word.ApplicationFactory
    Friend Shared ThisAddIn As ThisAddIn
End Class
