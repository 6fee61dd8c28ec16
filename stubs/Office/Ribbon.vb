' Stand-in for the VSTO runtime's ribbon types (Microsoft.Office.Tools.Ribbon, Microsoft.Office.Tools.Word
' and Microsoft.Office.Core): only the members that 2Print calls. A host raises the ribbon's Load with
' RaiseLoad and a button's Click with PerformClick.
Imports System.ComponentModel
Imports System.Drawing

Namespace Microsoft.Office.Core
    ''' <summary>
    ''' Ribbon types here are plain property holders: the factory returns new objects, and tabs,
    ''' groups and controls sit in ordinary lists. Load and Click fire only when the host calls
    ''' RaiseLoad or PerformClick, and each click's event args carry the clicked button as Control.
    ''' </summary>
    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum
End Namespace

Namespace Microsoft.Office.Tools.Word
    Public Class ApplicationFactory
        Public Function GetRibbonFactory() As Microsoft.Office.Tools.Ribbon.RibbonFactory
            Return New Microsoft.Office.Tools.Ribbon.RibbonFactory()
        End Function
    End Class
End Namespace

Namespace Microsoft.Office.Tools.Ribbon
    Public Class RibbonFactory
        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function
        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function
        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function
        Public Function CreateRibbonSeparator() As RibbonSeparator
            Return New RibbonSeparator()
        End Function
        Public Function CreateRibbonLabel() As RibbonLabel
            Return New RibbonLabel()
        End Function
    End Class

    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonControlEventArgs
        Inherits EventArgs
        Public Sub New(control As RibbonControl)
            Me.Control = control
        End Sub
        Public ReadOnly Property Control As RibbonControl
    End Class

    Public Class RibbonComponent
        Inherits Component
        Public Property Name As String
        Public Property Label As String
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub
        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonControl
        Inherits RibbonComponent
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
    End Class

    Public Class RibbonSeparator
        Inherits RibbonControl
    End Class

    Public Class RibbonLabel
        Inherits RibbonControl
        Public Property ShowLabel As Boolean = True
    End Class

    Public Class RibbonButton
        Inherits RibbonControl
        Public Property ControlSize As Microsoft.Office.Core.RibbonControlSize
        Public Property Image As Image
        Public Property ShowImage As Boolean
        Public Property ShowLabel As Boolean = True
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Event Click(sender As Object, e As RibbonControlEventArgs)
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs(Me))
        End Sub
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent
        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonBase
        Inherits RibbonComponent
        Public Sub New(factory As RibbonFactory)
            Me.Factory = factory
        End Sub
        Public ReadOnly Property Factory As RibbonFactory
        Public Property RibbonType As String
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Event Load(sender As Object, e As RibbonUIEventArgs)
        Public Sub RaiseLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class
End Namespace
