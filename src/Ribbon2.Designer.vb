Partial Class Ribbon2
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Erforderlich für die Unterstützung des Windows.Forms-Klassenkompositions-Designers.
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'Dieser Aufruf ist für den Designer notwendig.
        InitializeComponent()

    End Sub

    'Die Komponente überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows.Forms-Klassenkompositions-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows.Forms-Klassen-
    'Kompositions-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows.Forms-Klassen-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ribbon2))
        Me.Tab1 = Me.Factory.CreateRibbonTab()
        Me.Group1 = Me.Factory.CreateRibbonGroup()
        Me.PDF = Me.Factory.CreateRibbonButton()
        Me.Separator4 = Me.Factory.CreateRibbonSeparator()
        Me.PDFMail = Me.Factory.CreateRibbonButton()
        Me.AngebviaGoogleDrive = Me.Factory.CreateRibbonButton()
        Me.Separator1 = Me.Factory.CreateRibbonSeparator()
        Me.Button4 = Me.Factory.CreateRibbonButton()
        Me.Button5 = Me.Factory.CreateRibbonButton()
        Me.Button3 = Me.Factory.CreateRibbonButton()
        Me.Separator2 = Me.Factory.CreateRibbonSeparator()
        Me.P2PrintOptionen = Me.Factory.CreateRibbonButton()
        Me.Info = Me.Factory.CreateRibbonButton()
        Me.Button1 = Me.Factory.CreateRibbonButton()
        Me.Button2 = Me.Factory.CreateRibbonButton()
        Me.Separator3 = Me.Factory.CreateRibbonSeparator()
        Me.Label1 = Me.Factory.CreateRibbonLabel()
        Me.DeaktInfo = Me.Factory.CreateRibbonButton()
        Me.Tab1.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Label = "2Print"
        Me.Tab1.Name = "Tab1"
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.PDF)
        Me.Group1.Items.Add(Me.Separator4)
        Me.Group1.Items.Add(Me.PDFMail)
        Me.Group1.Items.Add(Me.AngebviaGoogleDrive)
        Me.Group1.Items.Add(Me.Separator1)
        Me.Group1.Items.Add(Me.Button4)
        Me.Group1.Items.Add(Me.Button5)
        Me.Group1.Items.Add(Me.Button3)
        Me.Group1.Items.Add(Me.Separator2)
        Me.Group1.Items.Add(Me.P2PrintOptionen)
        Me.Group1.Items.Add(Me.Info)
        Me.Group1.Items.Add(Me.Button1)
        Me.Group1.Items.Add(Me.Button2)
        Me.Group1.Items.Add(Me.Separator3)
        Me.Group1.Items.Add(Me.Label1)
        Me.Group1.Items.Add(Me.DeaktInfo)
        Me.Group1.Label = "2Print"
        Me.Group1.Name = "Group1"
        '
        'PDF
        '
        Me.PDF.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PDF.Image = My.Resources.Resources.PDFlogo48
        Me.PDF.Label = "PDF Ausgabe mit Hintergrund"
        Me.PDF.Name = "PDF"
        Me.PDF.ShowImage = True
        '
        'Separator4
        '
        Me.Separator4.Name = "Separator4"
        '
        'PDFMail
        '
        Me.PDFMail.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.PDFMail.Image = CType(resources.GetObject("PDFMail.Image"), System.Drawing.Image)
        Me.PDFMail.Label = "PDF m Hintergrund per E-Mail versenden."
        Me.PDFMail.Name = "PDFMail"
        Me.PDFMail.ScreenTip = resources.GetString("PDFMail.ScreenTip")
        Me.PDFMail.ShowImage = True
        Me.PDFMail.SuperTip = resources.GetString("PDFMail.SuperTip")
        '
        'AngebviaGoogleDrive
        '
        Me.AngebviaGoogleDrive.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.AngebviaGoogleDrive.Image = My.Resources.Resources.GoogleDriveAngebot
        Me.AngebviaGoogleDrive.Label = "Angebot via Google Drive"
        Me.AngebviaGoogleDrive.Name = "AngebviaGoogleDrive"
        Me.AngebviaGoogleDrive.ScreenTip = resources.GetString("AngebviaGoogleDrive.ScreenTip")
        Me.AngebviaGoogleDrive.ShowImage = True
        Me.AngebviaGoogleDrive.SuperTip = resources.GetString("AngebviaGoogleDrive.SuperTip")
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        '
        'Button4
        '
        Me.Button4.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button4.Image = My.Resources.Resources.PDFlogo48email
        Me.Button4.Label = "Für den Versand vorbereiten"
        Me.Button4.Name = "Button4"
        Me.Button4.ScreenTip = resources.GetString("Button4.ScreenTip")
        Me.Button4.ShowImage = True
        Me.Button4.SuperTip = resources.GetString("Button4.SuperTip")
        '
        'Button5
        '
        Me.Button5.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Label = "Gesammelter Versand (einschl. aktuellem Dokument)"
        Me.Button5.Name = "Button5"
        Me.Button5.ShowImage = True
        Me.Button5.SuperTip = "Mit dieser Funktion werden alle ""für den Versand vorberetete"" Dokumente inkl. de" &
    "m aktuellen Dokument als E-Mail-Anhang versendet. "
        '
        'Button3
        '
        Me.Button3.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button3.Image = My.Resources.Resources.GoogleDriveAngebote
        Me.Button3.Label = "Angebote gesammelt via Google Drive"
        Me.Button3.Name = "Button3"
        Me.Button3.ShowImage = True
        Me.Button3.SuperTip = resources.GetString("Button3.SuperTip")
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        '
        'P2PrintOptionen
        '
        Me.P2PrintOptionen.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.P2PrintOptionen.Image = CType(resources.GetObject("P2PrintOptionen.Image"), System.Drawing.Image)
        Me.P2PrintOptionen.Label = "Optionen"
        Me.P2PrintOptionen.Name = "P2PrintOptionen"
        Me.P2PrintOptionen.ShowImage = True
        '
        'Info
        '
        Me.Info.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Info.Image = CType(resources.GetObject("Info.Image"), System.Drawing.Image)
        Me.Info.Label = "(c) Muster Jan"
        Me.Info.Name = "Info"
        Me.Info.ShowImage = True
        '
        'Button1
        '
        Me.Button1.Label = "Test"
        Me.Button1.Name = "Button1"
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Label = "Button2"
        Me.Button2.Name = "Button2"
        Me.Button2.Visible = False
        '
        'Separator3
        '
        Me.Separator3.Name = "Separator3"
        '
        'Label1
        '
        Me.Label1.Label = "Administrator-Modus aktiv!"
        Me.Label1.Name = "Label1"
        Me.Label1.ShowLabel = False
        '
        'DeaktInfo
        '
        Me.DeaktInfo.Label = "Was bedeutet Administrator-Modus?"
        Me.DeaktInfo.Name = "DeaktInfo"
        Me.DeaktInfo.ShowLabel = False
        '
        'Ribbon2
        '
        Me.Name = "Ribbon2"
        Me.RibbonType = "Microsoft.Word.Document"
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents PDF As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents PDFMail As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator1 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Button4 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button5 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents P2PrintOptionen As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Info As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator3 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Label1 As Microsoft.Office.Tools.Ribbon.RibbonLabel
    Friend WithEvents DeaktInfo As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator4 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents AngebviaGoogleDrive As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button3 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Button2 As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class
