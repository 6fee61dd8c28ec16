' Stand-in for Word's window: the document's name as title, its text, and each ribbon tab drawn from its
' groups and items (a button per RibbonButton, the RibbonLabel), with Visible and Enabled as they stand
' after each event.
Imports Microsoft.Office.Tools.Ribbon

Public Class WordWindow
    Inherits Form

    Private ReadOnly controlsShown As New Dictionary(Of Control, RibbonControl)

    Public Sub New(ribbons As RibbonBase())
        Dim document = Microsoft.Office.Interop.Word.Application.Running.ActiveDocument
        Text = document.Name & " - Microsoft Word"
        Size = New Size(1100, 700)
        Dim tabs As New TabControl With {.Dock = DockStyle.Top, .Height = 120}
        For Each ribbon As RibbonBase In ribbons
            For Each ribbonTab As RibbonTab In ribbon.Tabs
                Dim page As New TabPage(ribbonTab.Label)
                Dim strip As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
                For Each group As RibbonGroup In ribbonTab.Groups
                    For Each item As RibbonControl In group.Items
                        strip.Controls.Add(CreateControl(item))
                    Next
                Next
                page.Controls.Add(strip)
                tabs.TabPages.Add(page)
            Next
        Next
        Dim documentText As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill,
                                      .Text = document.Content.Replace(vbCr, vbCrLf)}
        Controls.Add(documentText)
        Controls.Add(tabs)
        ShowState()
    End Sub

    Private Function CreateControl(item As RibbonControl) As Control
        Dim shown As Control
        If TypeOf item Is RibbonButton Then
            Dim button As RibbonButton = DirectCast(item, RibbonButton)
            shown = New Button With {.Text = button.Label, .Name = button.Name, .Size = New Size(110, 80)}
            AddHandler shown.Click, Sub()
                                        button.PerformClick()
                                        ShowState()
                                    End Sub
        ElseIf TypeOf item Is RibbonLabel Then
            shown = New Label With {.Text = item.Label, .Name = item.Name, .AutoSize = True}
        Else
            ' Any other ribbon control, a separator or a check box alike, shows as an empty sunken
            ' bar with no action, where Word draws each kind as its own control.
            shown = New Label With {.Name = item.Name, .Width = 2, .Height = 80, .BorderStyle = BorderStyle.Fixed3D}
        End If
        controlsShown.Add(shown, item)
        Return shown
    End Function

    ''' <summary>Shows the ribbon's controls as the add-in has left them.</summary>
    Public Sub ShowState()
        For Each pair In controlsShown
            pair.Key.Visible = pair.Value.Visible
            pair.Key.Enabled = pair.Value.Enabled
        Next
    End Sub

End Class
