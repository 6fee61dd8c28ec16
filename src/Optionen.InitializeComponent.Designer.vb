Partial Class Optionen
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Optionen))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.MaxRabattTxt = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.eMailadresse = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Mobiltelefon = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Festnetztelefon = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Username = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.RegexVerkSuche2 = New System.Windows.Forms.TextBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.RegexVerkSuche3 = New System.Windows.Forms.TextBox()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.RegexVerkSuche1 = New System.Windows.Forms.TextBox()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.RegExt_EMail = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.RegExt_DocDate = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.RegExt_Betreff = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.KeyWord2_Auftrag = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.KeyWord1_Auftrag = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.KeyWord2_Angebot = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.KeyWord1_Angebot = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Placeholder_GoogleDriveLink = New System.Windows.Forms.TextBox()
        Me.Placeholder_UserEMailAdresse = New System.Windows.Forms.TextBox()
        Me.Placeholder_UserFestnetztelefon = New System.Windows.Forms.TextBox()
        Me.Placeholder_UserMobiltelefon = New System.Windows.Forms.TextBox()
        Me.Placeholder_UserUsername = New System.Windows.Forms.TextBox()
        Me.Placeholder_VerkauferHandy = New System.Windows.Forms.TextBox()
        Me.Placeholder_VerkauferMail = New System.Windows.Forms.TextBox()
        Me.Placeholder_VerkauferName = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.LinkLabel22 = New System.Windows.Forms.LinkLabel()
        Me.One_App = New System.Windows.Forms.TextBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.ONE_APPST4 = New System.Windows.Forms.TextBox()
        Me.ONE_APPST3 = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.ONE_APPST2 = New System.Windows.Forms.TextBox()
        Me.ONE_APPST = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.ONEST4 = New System.Windows.Forms.TextBox()
        Me.ONEST3 = New System.Windows.Forms.TextBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.NEVOSST4 = New System.Windows.Forms.TextBox()
        Me.VITASST4 = New System.Windows.Forms.TextBox()
        Me.METST4 = New System.Windows.Forms.TextBox()
        Me.BETST4 = New System.Windows.Forms.TextBox()
        Me.VETST4 = New System.Windows.Forms.TextBox()
        Me.NEVOSST3 = New System.Windows.Forms.TextBox()
        Me.VITASST3 = New System.Windows.Forms.TextBox()
        Me.METST3 = New System.Windows.Forms.TextBox()
        Me.BETST3 = New System.Windows.Forms.TextBox()
        Me.VETST3 = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.DIAMANT_TITANST4 = New System.Windows.Forms.TextBox()
        Me.DIAMANT_TITANST3 = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.RUBINST4 = New System.Windows.Forms.TextBox()
        Me.RUBINST3 = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.OPAL_ALUST4 = New System.Windows.Forms.TextBox()
        Me.OPAL_ALUST3 = New System.Windows.Forms.TextBox()
        Me.OPALST4 = New System.Windows.Forms.TextBox()
        Me.OPALST3 = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.PLATIN_SERIEST4 = New System.Windows.Forms.TextBox()
        Me.PLATIN_SERIEST3 = New System.Windows.Forms.TextBox()
        Me.SAFIR_SERIEST4 = New System.Windows.Forms.TextBox()
        Me.SAFIR_SERIEST3 = New System.Windows.Forms.TextBox()
        Me.TOPAS_SERIEST4 = New System.Windows.Forms.TextBox()
        Me.TOPAS_SERIEST3 = New System.Windows.Forms.TextBox()
        Me.PLATIN_BLUEST4 = New System.Windows.Forms.TextBox()
        Me.PLATIN_BLUEST3 = New System.Windows.Forms.TextBox()
        Me.SAFIR_BLUEST4 = New System.Windows.Forms.TextBox()
        Me.SAFIR_BLUEST3 = New System.Windows.Forms.TextBox()
        Me.ONEST2 = New System.Windows.Forms.TextBox()
        Me.PLATIN_BLUEST2 = New System.Windows.Forms.TextBox()
        Me.PLATIN_SERIEST2 = New System.Windows.Forms.TextBox()
        Me.DIAMANT_TITANST2 = New System.Windows.Forms.TextBox()
        Me.RUBINST2 = New System.Windows.Forms.TextBox()
        Me.SAFIR_BLUEST2 = New System.Windows.Forms.TextBox()
        Me.SAFIR_SERIEST2 = New System.Windows.Forms.TextBox()
        Me.TOPAS_SERIEST2 = New System.Windows.Forms.TextBox()
        Me.OPAL_ALUST2 = New System.Windows.Forms.TextBox()
        Me.OPALST2 = New System.Windows.Forms.TextBox()
        Me.NEVOSST2 = New System.Windows.Forms.TextBox()
        Me.VITASST2 = New System.Windows.Forms.TextBox()
        Me.METST2 = New System.Windows.Forms.TextBox()
        Me.BETST2 = New System.Windows.Forms.TextBox()
        Me.VETST2 = New System.Windows.Forms.TextBox()
        Me.ONEST = New System.Windows.Forms.TextBox()
        Me.PLATIN_BLUEST = New System.Windows.Forms.TextBox()
        Me.PLATIN_SERIEST = New System.Windows.Forms.TextBox()
        Me.DIAMANT_TITANST = New System.Windows.Forms.TextBox()
        Me.RUBINST = New System.Windows.Forms.TextBox()
        Me.SAFIR_BLUEST = New System.Windows.Forms.TextBox()
        Me.SAFIR_SERIEST = New System.Windows.Forms.TextBox()
        Me.TOPAS_SERIEST = New System.Windows.Forms.TextBox()
        Me.OPAL_ALUST = New System.Windows.Forms.TextBox()
        Me.OPALST = New System.Windows.Forms.TextBox()
        Me.NEVOSST = New System.Windows.Forms.TextBox()
        Me.VITASST = New System.Windows.Forms.TextBox()
        Me.METST = New System.Windows.Forms.TextBox()
        Me.BETST = New System.Windows.Forms.TextBox()
        Me.VETST = New System.Windows.Forms.TextBox()
        Me.LinkLabel20 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel16 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel15 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel14 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel13 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel12 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel11 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.One = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Platin_Blue = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Platin_Serie = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Diamant_Titan = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Rubin = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.SafirBlue = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Safir_Serie = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Topas_Serie = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Opal_Alu = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Opal = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.NEVOS = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.VITAS = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.MET = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.BET = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.VET = New System.Windows.Forms.TextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.AdditionalDoc = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.GDoc4TimePickerBis = New System.Windows.Forms.DateTimePicker()
        Me.GDoc4TimePickerVon = New System.Windows.Forms.DateTimePicker()
        Me.LinkLabel21 = New System.Windows.Forms.LinkLabel()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.SearchStr4GDocID = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.SearchStr4 = New System.Windows.Forms.TextBox()
        Me.LinkLabel19 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel18 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel17 = New System.Windows.Forms.LinkLabel()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.SearchStr3GDocID = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.SearchStr3 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.SearchStr2GDocID = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.SearchStr2 = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.SearchStr1GDocID = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.SearchStr1 = New System.Windows.Forms.TextBox()
        Me.RegexAngebotNr = New System.Windows.Forms.TextBox()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.TabPage2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1209, 680)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(82, 26)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(1121, 680)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(82, 26)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Abbrechen"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.CheckBox2)
        Me.TabPage2.Controls.Add(Me.Button6)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.TextBox5)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Button5)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.TextBox4)
        Me.TabPage2.Controls.Add(Me.TextBox3)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Controls.Add(Me.TextBox1)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.CheckBox4)
        Me.TabPage2.Controls.Add(Me.CheckBox3)
        Me.TabPage2.Controls.Add(Me.CheckBox1)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1282, 646)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "PDF"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(175, 268)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(184, 17)
        Me.CheckBox2.TabIndex = 19
        Me.CheckBox2.Text = "Erstelle Termin anstatt Erinnerung"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(1174, 149)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(89, 23)
        Me.Button6.TabIndex = 18
        Me.Button6.Text = "Durchsuchen..."
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 154)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "E-Mail Text Auftrag"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(157, 151)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(996, 20)
        Me.TextBox5.TabIndex = 16
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(1104, 620)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "* Eingabe unbedingt erforderlich!"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(1174, 120)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(89, 23)
        Me.Button5.TabIndex = 14
        Me.Button5.Text = "Durchsuchen..."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 124)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "E-Mail Text Angebot"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(157, 121)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(996, 20)
        Me.TextBox4.TabIndex = 12
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(414, 242)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(29, 20)
        Me.TextBox3.TabIndex = 10
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(157, 80)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(996, 20)
        Me.TextBox2.TabIndex = 2
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(157, 49)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(996, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(449, 245)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Tagen hinzufügen."
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(157, 244)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(252, 17)
        Me.CheckBox4.TabIndex = 8
        Me.CheckBox4.Text = "Erinnerung (Google Task / Outlook Aufgabe) in "
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(157, 217)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(261, 17)
        Me.CheckBox3.TabIndex = 7
        Me.CheckBox3.Text = "Nach erstellen des PDF Dokuments dieses öffnen"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(1201, 7)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(64, 17)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "Aktiviert"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(1174, 79)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(89, 23)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Durchsuchen..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1174, 46)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(89, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Durchsuchen..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Ausgabeverzeichnis*"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Hintergrund*"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(3, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1290, 672)
        Me.TabControl1.TabIndex = 10
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Button8)
        Me.TabPage3.Controls.Add(Me.TextBox6)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.PictureBox1)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Button7)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.MaxRabattTxt)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.CheckBox5)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.eMailadresse)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.Mobiltelefon)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.Festnetztelefon)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Username)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1282, 646)
        Me.TabPage3.TabIndex = 3
        Me.TabPage3.Text = "Benutzerdaten"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button8.FlatAppearance.BorderSize = 0
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button8.Location = New System.Drawing.Point(573, 116)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(89, 24)
        Me.Button8.TabIndex = 22
        Me.Button8.Text = "Abmelden"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.Color.White
        Me.TextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox6.Location = New System.Drawing.Point(215, 363)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(342, 169)
        Me.TextBox6.TabIndex = 21
        Me.TextBox6.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(682, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(249, 87)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = " "
        Me.Label4.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 613)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1270, 30)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(573, 23)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(89, 87)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        Me.PictureBox1.WaitOnLoad = True
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Green
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label3.Location = New System.Drawing.Point(207, 339)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 21)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Sie wurden erfolgreich angemeldet."
        Me.Label3.Visible = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.White
        Me.Button7.BackgroundImage = CType(resources.GetObject("Button7.BackgroundImage"), System.Drawing.Image)
        Me.Button7.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.Button7.FlatAppearance.BorderSize = 0
        Me.Button7.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.Button7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Location = New System.Drawing.Point(1080, 10)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(196, 45)
        Me.Button7.TabIndex = 16
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(267, 140)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(290, 36)
        Me.Label18.TabIndex = 15
        Me.Label18.Text = "Setzt sich zusammen aus normaler gewährter Rabatt, Sammelrabatt und Smartrabatt (" &
    "zB.: -20% -2% -5% = 25,52%)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(246, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "%"
        '
        'MaxRabattTxt
        '
        Me.MaxRabattTxt.Location = New System.Drawing.Point(210, 137)
        Me.MaxRabattTxt.Name = "MaxRabattTxt"
        Me.MaxRabattTxt.Size = New System.Drawing.Size(33, 20)
        Me.MaxRabattTxt.TabIndex = 12
        Me.MaxRabattTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(142, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Maximaler Rabatt (Warnung)"
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(210, 210)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(128, 17)
        Me.CheckBox5.TabIndex = 11
        Me.CheckBox5.Text = "Benutzer ist Kalkulant"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(207, 272)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(350, 57)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Wenn Sie sich mit Google anmelden, werden Ihre Daten die Sie bei Google angegeben" &
    " haben, verwendet."
        '
        'eMailadresse
        '
        Me.eMailadresse.Location = New System.Drawing.Point(210, 101)
        Me.eMailadresse.Name = "eMailadresse"
        Me.eMailadresse.Size = New System.Drawing.Size(347, 20)
        Me.eMailadresse.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(21, 104)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 13)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "E-Mail Adresse"
        '
        'Mobiltelefon
        '
        Me.Mobiltelefon.Location = New System.Drawing.Point(210, 75)
        Me.Mobiltelefon.Name = "Mobiltelefon"
        Me.Mobiltelefon.Size = New System.Drawing.Size(347, 20)
        Me.Mobiltelefon.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(21, 78)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(104, 13)
        Me.Label15.TabIndex = 7
        Me.Label15.Text = "Mobiltelefon (Handy)"
        '
        'Festnetztelefon
        '
        Me.Festnetztelefon.Location = New System.Drawing.Point(210, 49)
        Me.Festnetztelefon.Name = "Festnetztelefon"
        Me.Festnetztelefon.Size = New System.Drawing.Size(347, 20)
        Me.Festnetztelefon.TabIndex = 4
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(21, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Festnetztelefon"
        '
        'Username
        '
        Me.Username.Location = New System.Drawing.Point(210, 23)
        Me.Username.Name = "Username"
        Me.Username.Size = New System.Drawing.Size(347, 20)
        Me.Username.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(21, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(116, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Vorname u. Nachname"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Controls.Add(Me.KeyWord2_Auftrag)
        Me.TabPage4.Controls.Add(Me.Label31)
        Me.TabPage4.Controls.Add(Me.KeyWord1_Auftrag)
        Me.TabPage4.Controls.Add(Me.Label32)
        Me.TabPage4.Controls.Add(Me.KeyWord2_Angebot)
        Me.TabPage4.Controls.Add(Me.Label30)
        Me.TabPage4.Controls.Add(Me.KeyWord1_Angebot)
        Me.TabPage4.Controls.Add(Me.Label29)
        Me.TabPage4.Controls.Add(Me.Label27)
        Me.TabPage4.Controls.Add(Me.Label26)
        Me.TabPage4.Controls.Add(Me.Label25)
        Me.TabPage4.Controls.Add(Me.Label24)
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.Label19)
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1282, 646)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "Erweiterte Einstellungen"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.Button10)
        Me.GroupBox4.Controls.Add(Me.TextBox7)
        Me.GroupBox4.Controls.Add(Me.ListBox1)
        Me.GroupBox4.Location = New System.Drawing.Point(581, 17)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(680, 241)
        Me.GroupBox4.TabIndex = 39
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ignore e-Mail Addresses"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(19, 52)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(46, 13)
        Me.Label35.TabIndex = 36
        Me.Label35.Text = "Einträge"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(19, 28)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(95, 13)
        Me.Label34.TabIndex = 35
        Me.Label34.Text = "Eintrag hinzufügen"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(571, 24)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(91, 23)
        Me.Button10.TabIndex = 34
        Me.Button10.Text = "hinzufügen"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(163, 26)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(402, 20)
        Me.TextBox7.TabIndex = 33
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(163, 49)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(499, 173)
        Me.ListBox1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RegexAngebotNr)
        Me.GroupBox3.Controls.Add(Me.Label123)
        Me.GroupBox3.Controls.Add(Me.Label120)
        Me.GroupBox3.Controls.Add(Me.Label119)
        Me.GroupBox3.Controls.Add(Me.Label118)
        Me.GroupBox3.Controls.Add(Me.RegexVerkSuche2)
        Me.GroupBox3.Controls.Add(Me.Label117)
        Me.GroupBox3.Controls.Add(Me.RegexVerkSuche3)
        Me.GroupBox3.Controls.Add(Me.Label116)
        Me.GroupBox3.Controls.Add(Me.RegexVerkSuche1)
        Me.GroupBox3.Controls.Add(Me.Label115)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.LinkLabel1)
        Me.GroupBox3.Controls.Add(Me.RegExt_EMail)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.RegExt_DocDate)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.RegExt_Betreff)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Location = New System.Drawing.Point(581, 273)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(680, 355)
        Me.GroupBox3.TabIndex = 31
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "REGEX MUSTER SUCHE"
        '
        'Label120
        '
        Me.Label120.Location = New System.Drawing.Point(238, 264)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(424, 54)
        Me.Label120.TabIndex = 47
        Me.Label120.Text = resources.GetString("Label120.Text")
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(238, 237)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(282, 13)
        Me.Label119.TabIndex = 46
        Me.Label119.Text = "Vorname Nachname. 0664/12345678 email@domain.com"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(160, 237)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(72, 13)
        Me.Label118.TabIndex = 45
        Me.Label118.Text = "Suchschema:"
        '
        'RegexVerkSuche2
        '
        Me.RegexVerkSuche2.Location = New System.Drawing.Point(163, 172)
        Me.RegexVerkSuche2.Name = "RegexVerkSuche2"
        Me.RegexVerkSuche2.Size = New System.Drawing.Size(499, 20)
        Me.RegexVerkSuche2.TabIndex = 43
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(19, 175)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(133, 13)
        Me.Label117.TabIndex = 44
        Me.Label117.Text = "Regex: Verkäufer Suche 2"
        '
        'RegexVerkSuche3
        '
        Me.RegexVerkSuche3.Location = New System.Drawing.Point(163, 198)
        Me.RegexVerkSuche3.Name = "RegexVerkSuche3"
        Me.RegexVerkSuche3.Size = New System.Drawing.Size(499, 20)
        Me.RegexVerkSuche3.TabIndex = 41
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(19, 201)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(133, 13)
        Me.Label116.TabIndex = 42
        Me.Label116.Text = "Regex: Verkäufer Suche 3"
        '
        'RegexVerkSuche1
        '
        Me.RegexVerkSuche1.Location = New System.Drawing.Point(163, 146)
        Me.RegexVerkSuche1.Name = "RegexVerkSuche1"
        Me.RegexVerkSuche1.Size = New System.Drawing.Size(499, 20)
        Me.RegexVerkSuche1.TabIndex = 39
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(19, 149)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(133, 13)
        Me.Label115.TabIndex = 40
        Me.Label115.Text = "Regex: Verkäufer Suche 1"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(494, 321)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(168, 23)
        Me.Button9.TabIndex = 32
        Me.Button9.Text = "Standard wiederherstellen"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(378, 326)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(110, 13)
        Me.LinkLabel1.TabIndex = 38
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "https://regex101.com"
        '
        'RegExt_EMail
        '
        Me.RegExt_EMail.Location = New System.Drawing.Point(163, 77)
        Me.RegExt_EMail.Name = "RegExt_EMail"
        Me.RegExt_EMail.Size = New System.Drawing.Size(499, 20)
        Me.RegExt_EMail.TabIndex = 36
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(19, 80)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(73, 13)
        Me.Label33.TabIndex = 37
        Me.Label33.Text = "Regex: E-Mail"
        '
        'RegExt_DocDate
        '
        Me.RegExt_DocDate.Location = New System.Drawing.Point(163, 51)
        Me.RegExt_DocDate.Name = "RegExt_DocDate"
        Me.RegExt_DocDate.Size = New System.Drawing.Size(499, 20)
        Me.RegExt_DocDate.TabIndex = 34
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(19, 54)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(127, 13)
        Me.Label28.TabIndex = 35
        Me.Label28.Text = "Regex: Datum Dokument"
        '
        'RegExt_Betreff
        '
        Me.RegExt_Betreff.Location = New System.Drawing.Point(163, 25)
        Me.RegExt_Betreff.Name = "RegExt_Betreff"
        Me.RegExt_Betreff.Size = New System.Drawing.Size(499, 20)
        Me.RegExt_Betreff.TabIndex = 32
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(19, 28)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(75, 13)
        Me.Label20.TabIndex = 33
        Me.Label20.Text = "Regex: Betreff"
        '
        'KeyWord2_Auftrag
        '
        Me.KeyWord2_Auftrag.Location = New System.Drawing.Point(182, 376)
        Me.KeyWord2_Auftrag.Name = "KeyWord2_Auftrag"
        Me.KeyWord2_Auftrag.Size = New System.Drawing.Size(349, 20)
        Me.KeyWord2_Auftrag.TabIndex = 28
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(37, 379)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(97, 13)
        Me.Label31.TabIndex = 29
        Me.Label31.Text = "KeyWord2_Auftrag"
        '
        'KeyWord1_Auftrag
        '
        Me.KeyWord1_Auftrag.Location = New System.Drawing.Point(182, 350)
        Me.KeyWord1_Auftrag.Name = "KeyWord1_Auftrag"
        Me.KeyWord1_Auftrag.Size = New System.Drawing.Size(349, 20)
        Me.KeyWord1_Auftrag.TabIndex = 26
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(37, 353)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(97, 13)
        Me.Label32.TabIndex = 27
        Me.Label32.Text = "KeyWord1_Auftrag"
        '
        'KeyWord2_Angebot
        '
        Me.KeyWord2_Angebot.Location = New System.Drawing.Point(182, 324)
        Me.KeyWord2_Angebot.Name = "KeyWord2_Angebot"
        Me.KeyWord2_Angebot.Size = New System.Drawing.Size(349, 20)
        Me.KeyWord2_Angebot.TabIndex = 24
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(37, 327)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(103, 13)
        Me.Label30.TabIndex = 25
        Me.Label30.Text = "KeyWord2_Angebot"
        '
        'KeyWord1_Angebot
        '
        Me.KeyWord1_Angebot.Location = New System.Drawing.Point(182, 298)
        Me.KeyWord1_Angebot.Name = "KeyWord1_Angebot"
        Me.KeyWord1_Angebot.Size = New System.Drawing.Size(349, 20)
        Me.KeyWord1_Angebot.TabIndex = 22
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(37, 301)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(103, 13)
        Me.Label29.TabIndex = 23
        Me.Label29.Text = "KeyWord1_Angebot"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(37, 227)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(109, 13)
        Me.Label27.TabIndex = 20
        Me.Label27.Text = "User Verkäufer Name"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(37, 201)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(100, 13)
        Me.Label26.TabIndex = 18
        Me.Label26.Text = "User Verkäufer Mail"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(37, 175)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(112, 13)
        Me.Label25.TabIndex = 16
        Me.Label25.Text = "User Verkäufer Handy"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(37, 149)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(121, 13)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "User Vor- u. Nachname:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(37, 123)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "User Handy:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(37, 97)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(71, 13)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "User Telefon:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(37, 71)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(105, 13)
        Me.Label21.TabIndex = 8
        Me.Label21.Text = "User E-Mail Adresse:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(37, 45)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 13)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Google Drive Link:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Placeholder_GoogleDriveLink)
        Me.GroupBox1.Controls.Add(Me.Placeholder_UserEMailAdresse)
        Me.GroupBox1.Controls.Add(Me.Placeholder_UserFestnetztelefon)
        Me.GroupBox1.Controls.Add(Me.Placeholder_UserMobiltelefon)
        Me.GroupBox1.Controls.Add(Me.Placeholder_UserUsername)
        Me.GroupBox1.Controls.Add(Me.Placeholder_VerkauferHandy)
        Me.GroupBox1.Controls.Add(Me.Placeholder_VerkauferMail)
        Me.GroupBox1.Controls.Add(Me.Placeholder_VerkauferName)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 17)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(531, 241)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "PLATZHALTER"
        '
        'Placeholder_GoogleDriveLink
        '
        Me.Placeholder_GoogleDriveLink.Location = New System.Drawing.Point(163, 25)
        Me.Placeholder_GoogleDriveLink.Name = "Placeholder_GoogleDriveLink"
        Me.Placeholder_GoogleDriveLink.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_GoogleDriveLink.TabIndex = 4
        '
        'Placeholder_UserEMailAdresse
        '
        Me.Placeholder_UserEMailAdresse.Location = New System.Drawing.Point(163, 51)
        Me.Placeholder_UserEMailAdresse.Name = "Placeholder_UserEMailAdresse"
        Me.Placeholder_UserEMailAdresse.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_UserEMailAdresse.TabIndex = 7
        '
        'Placeholder_UserFestnetztelefon
        '
        Me.Placeholder_UserFestnetztelefon.Location = New System.Drawing.Point(163, 77)
        Me.Placeholder_UserFestnetztelefon.Name = "Placeholder_UserFestnetztelefon"
        Me.Placeholder_UserFestnetztelefon.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_UserFestnetztelefon.TabIndex = 9
        '
        'Placeholder_UserMobiltelefon
        '
        Me.Placeholder_UserMobiltelefon.Location = New System.Drawing.Point(163, 103)
        Me.Placeholder_UserMobiltelefon.Name = "Placeholder_UserMobiltelefon"
        Me.Placeholder_UserMobiltelefon.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_UserMobiltelefon.TabIndex = 11
        '
        'Placeholder_UserUsername
        '
        Me.Placeholder_UserUsername.Location = New System.Drawing.Point(163, 129)
        Me.Placeholder_UserUsername.Name = "Placeholder_UserUsername"
        Me.Placeholder_UserUsername.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_UserUsername.TabIndex = 13
        '
        'Placeholder_VerkauferHandy
        '
        Me.Placeholder_VerkauferHandy.Location = New System.Drawing.Point(163, 155)
        Me.Placeholder_VerkauferHandy.Name = "Placeholder_VerkauferHandy"
        Me.Placeholder_VerkauferHandy.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_VerkauferHandy.TabIndex = 15
        '
        'Placeholder_VerkauferMail
        '
        Me.Placeholder_VerkauferMail.Location = New System.Drawing.Point(163, 181)
        Me.Placeholder_VerkauferMail.Name = "Placeholder_VerkauferMail"
        Me.Placeholder_VerkauferMail.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_VerkauferMail.TabIndex = 17
        '
        'Placeholder_VerkauferName
        '
        Me.Placeholder_VerkauferName.Location = New System.Drawing.Point(163, 207)
        Me.Placeholder_VerkauferName.Name = "Placeholder_VerkauferName"
        Me.Placeholder_VerkauferName.Size = New System.Drawing.Size(349, 20)
        Me.Placeholder_VerkauferName.TabIndex = 19
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(19, 264)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(531, 154)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "KEYWORDS"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label51)
        Me.TabPage6.Controls.Add(Me.Label12)
        Me.TabPage6.Controls.Add(Me.TextBox9)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(1282, 646)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Google Drive"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(136, 68)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(780, 40)
        Me.Label51.TabIndex = 34
        Me.Label51.Text = "GoogleDrive Folder ID des freigegebenen Ordners in den die Angebote gespeichert w" &
    "erden sollen. Schreibrechte für die Nutzer von 2Print, jedoch keine Rechte für d" &
    "ie Angebotsempfänger!"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 13)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "GoogleDrive Folder ID"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(139, 35)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(347, 20)
        Me.TextBox9.TabIndex = 32
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LinkLabel22)
        Me.TabPage1.Controls.Add(Me.One_App)
        Me.TabPage1.Controls.Add(Me.Label111)
        Me.TabPage1.Controls.Add(Me.Label112)
        Me.TabPage1.Controls.Add(Me.ONE_APPST4)
        Me.TabPage1.Controls.Add(Me.ONE_APPST3)
        Me.TabPage1.Controls.Add(Me.Label113)
        Me.TabPage1.Controls.Add(Me.ONE_APPST2)
        Me.TabPage1.Controls.Add(Me.ONE_APPST)
        Me.TabPage1.Controls.Add(Me.Label114)
        Me.TabPage1.Controls.Add(Me.Label110)
        Me.TabPage1.Controls.Add(Me.Label109)
        Me.TabPage1.Controls.Add(Me.ONEST4)
        Me.TabPage1.Controls.Add(Me.ONEST3)
        Me.TabPage1.Controls.Add(Me.Label104)
        Me.TabPage1.Controls.Add(Me.Label105)
        Me.TabPage1.Controls.Add(Me.Label106)
        Me.TabPage1.Controls.Add(Me.Label107)
        Me.TabPage1.Controls.Add(Me.Label108)
        Me.TabPage1.Controls.Add(Me.NEVOSST4)
        Me.TabPage1.Controls.Add(Me.VITASST4)
        Me.TabPage1.Controls.Add(Me.METST4)
        Me.TabPage1.Controls.Add(Me.BETST4)
        Me.TabPage1.Controls.Add(Me.VETST4)
        Me.TabPage1.Controls.Add(Me.NEVOSST3)
        Me.TabPage1.Controls.Add(Me.VITASST3)
        Me.TabPage1.Controls.Add(Me.METST3)
        Me.TabPage1.Controls.Add(Me.BETST3)
        Me.TabPage1.Controls.Add(Me.VETST3)
        Me.TabPage1.Controls.Add(Me.Label103)
        Me.TabPage1.Controls.Add(Me.Label99)
        Me.TabPage1.Controls.Add(Me.Label100)
        Me.TabPage1.Controls.Add(Me.Label101)
        Me.TabPage1.Controls.Add(Me.Label102)
        Me.TabPage1.Controls.Add(Me.Label98)
        Me.TabPage1.Controls.Add(Me.DIAMANT_TITANST4)
        Me.TabPage1.Controls.Add(Me.DIAMANT_TITANST3)
        Me.TabPage1.Controls.Add(Me.Label97)
        Me.TabPage1.Controls.Add(Me.Label96)
        Me.TabPage1.Controls.Add(Me.Label95)
        Me.TabPage1.Controls.Add(Me.RUBINST4)
        Me.TabPage1.Controls.Add(Me.RUBINST3)
        Me.TabPage1.Controls.Add(Me.Label94)
        Me.TabPage1.Controls.Add(Me.Label93)
        Me.TabPage1.Controls.Add(Me.Label92)
        Me.TabPage1.Controls.Add(Me.Label87)
        Me.TabPage1.Controls.Add(Me.OPAL_ALUST4)
        Me.TabPage1.Controls.Add(Me.OPAL_ALUST3)
        Me.TabPage1.Controls.Add(Me.OPALST4)
        Me.TabPage1.Controls.Add(Me.OPALST3)
        Me.TabPage1.Controls.Add(Me.Label91)
        Me.TabPage1.Controls.Add(Me.Label90)
        Me.TabPage1.Controls.Add(Me.Label89)
        Me.TabPage1.Controls.Add(Me.Label88)
        Me.TabPage1.Controls.Add(Me.Label86)
        Me.TabPage1.Controls.Add(Me.Label85)
        Me.TabPage1.Controls.Add(Me.Label84)
        Me.TabPage1.Controls.Add(Me.Label83)
        Me.TabPage1.Controls.Add(Me.Label82)
        Me.TabPage1.Controls.Add(Me.Label81)
        Me.TabPage1.Controls.Add(Me.Label80)
        Me.TabPage1.Controls.Add(Me.Label79)
        Me.TabPage1.Controls.Add(Me.Label78)
        Me.TabPage1.Controls.Add(Me.Label77)
        Me.TabPage1.Controls.Add(Me.Label76)
        Me.TabPage1.Controls.Add(Me.Label75)
        Me.TabPage1.Controls.Add(Me.Label74)
        Me.TabPage1.Controls.Add(Me.Label73)
        Me.TabPage1.Controls.Add(Me.Label72)
        Me.TabPage1.Controls.Add(Me.Label71)
        Me.TabPage1.Controls.Add(Me.Label70)
        Me.TabPage1.Controls.Add(Me.Label69)
        Me.TabPage1.Controls.Add(Me.Label68)
        Me.TabPage1.Controls.Add(Me.Label67)
        Me.TabPage1.Controls.Add(Me.Label66)
        Me.TabPage1.Controls.Add(Me.PLATIN_SERIEST4)
        Me.TabPage1.Controls.Add(Me.PLATIN_SERIEST3)
        Me.TabPage1.Controls.Add(Me.SAFIR_SERIEST4)
        Me.TabPage1.Controls.Add(Me.SAFIR_SERIEST3)
        Me.TabPage1.Controls.Add(Me.TOPAS_SERIEST4)
        Me.TabPage1.Controls.Add(Me.TOPAS_SERIEST3)
        Me.TabPage1.Controls.Add(Me.PLATIN_BLUEST4)
        Me.TabPage1.Controls.Add(Me.PLATIN_BLUEST3)
        Me.TabPage1.Controls.Add(Me.SAFIR_BLUEST4)
        Me.TabPage1.Controls.Add(Me.SAFIR_BLUEST3)
        Me.TabPage1.Controls.Add(Me.ONEST2)
        Me.TabPage1.Controls.Add(Me.PLATIN_BLUEST2)
        Me.TabPage1.Controls.Add(Me.PLATIN_SERIEST2)
        Me.TabPage1.Controls.Add(Me.DIAMANT_TITANST2)
        Me.TabPage1.Controls.Add(Me.RUBINST2)
        Me.TabPage1.Controls.Add(Me.SAFIR_BLUEST2)
        Me.TabPage1.Controls.Add(Me.SAFIR_SERIEST2)
        Me.TabPage1.Controls.Add(Me.TOPAS_SERIEST2)
        Me.TabPage1.Controls.Add(Me.OPAL_ALUST2)
        Me.TabPage1.Controls.Add(Me.OPALST2)
        Me.TabPage1.Controls.Add(Me.NEVOSST2)
        Me.TabPage1.Controls.Add(Me.VITASST2)
        Me.TabPage1.Controls.Add(Me.METST2)
        Me.TabPage1.Controls.Add(Me.BETST2)
        Me.TabPage1.Controls.Add(Me.VETST2)
        Me.TabPage1.Controls.Add(Me.ONEST)
        Me.TabPage1.Controls.Add(Me.PLATIN_BLUEST)
        Me.TabPage1.Controls.Add(Me.PLATIN_SERIEST)
        Me.TabPage1.Controls.Add(Me.DIAMANT_TITANST)
        Me.TabPage1.Controls.Add(Me.RUBINST)
        Me.TabPage1.Controls.Add(Me.SAFIR_BLUEST)
        Me.TabPage1.Controls.Add(Me.SAFIR_SERIEST)
        Me.TabPage1.Controls.Add(Me.TOPAS_SERIEST)
        Me.TabPage1.Controls.Add(Me.OPAL_ALUST)
        Me.TabPage1.Controls.Add(Me.OPALST)
        Me.TabPage1.Controls.Add(Me.NEVOSST)
        Me.TabPage1.Controls.Add(Me.VITASST)
        Me.TabPage1.Controls.Add(Me.METST)
        Me.TabPage1.Controls.Add(Me.BETST)
        Me.TabPage1.Controls.Add(Me.VETST)
        Me.TabPage1.Controls.Add(Me.LinkLabel20)
        Me.TabPage1.Controls.Add(Me.LinkLabel16)
        Me.TabPage1.Controls.Add(Me.LinkLabel15)
        Me.TabPage1.Controls.Add(Me.LinkLabel14)
        Me.TabPage1.Controls.Add(Me.LinkLabel13)
        Me.TabPage1.Controls.Add(Me.LinkLabel12)
        Me.TabPage1.Controls.Add(Me.LinkLabel11)
        Me.TabPage1.Controls.Add(Me.LinkLabel10)
        Me.TabPage1.Controls.Add(Me.LinkLabel9)
        Me.TabPage1.Controls.Add(Me.LinkLabel8)
        Me.TabPage1.Controls.Add(Me.LinkLabel7)
        Me.TabPage1.Controls.Add(Me.LinkLabel6)
        Me.TabPage1.Controls.Add(Me.LinkLabel5)
        Me.TabPage1.Controls.Add(Me.LinkLabel4)
        Me.TabPage1.Controls.Add(Me.LinkLabel3)
        Me.TabPage1.Controls.Add(Me.LinkLabel2)
        Me.TabPage1.Controls.Add(Me.Label45)
        Me.TabPage1.Controls.Add(Me.One)
        Me.TabPage1.Controls.Add(Me.Label47)
        Me.TabPage1.Controls.Add(Me.Platin_Blue)
        Me.TabPage1.Controls.Add(Me.Label48)
        Me.TabPage1.Controls.Add(Me.Platin_Serie)
        Me.TabPage1.Controls.Add(Me.Label49)
        Me.TabPage1.Controls.Add(Me.Diamant_Titan)
        Me.TabPage1.Controls.Add(Me.Label50)
        Me.TabPage1.Controls.Add(Me.Rubin)
        Me.TabPage1.Controls.Add(Me.Label46)
        Me.TabPage1.Controls.Add(Me.SafirBlue)
        Me.TabPage1.Controls.Add(Me.Label43)
        Me.TabPage1.Controls.Add(Me.Safir_Serie)
        Me.TabPage1.Controls.Add(Me.Label44)
        Me.TabPage1.Controls.Add(Me.Topas_Serie)
        Me.TabPage1.Controls.Add(Me.Label41)
        Me.TabPage1.Controls.Add(Me.Opal_Alu)
        Me.TabPage1.Controls.Add(Me.Label42)
        Me.TabPage1.Controls.Add(Me.Opal)
        Me.TabPage1.Controls.Add(Me.Label40)
        Me.TabPage1.Controls.Add(Me.NEVOS)
        Me.TabPage1.Controls.Add(Me.Label39)
        Me.TabPage1.Controls.Add(Me.VITAS)
        Me.TabPage1.Controls.Add(Me.Label38)
        Me.TabPage1.Controls.Add(Me.MET)
        Me.TabPage1.Controls.Add(Me.Label37)
        Me.TabPage1.Controls.Add(Me.BET)
        Me.TabPage1.Controls.Add(Me.Label36)
        Me.TabPage1.Controls.Add(Me.VET)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1282, 646)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "DALVAVAN Produkte"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LinkLabel22
        '
        Me.LinkLabel22.AutoSize = True
        Me.LinkLabel22.Location = New System.Drawing.Point(1212, 545)
        Me.LinkLabel22.Name = "LinkLabel22"
        Me.LinkLabel22.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel22.TabIndex = 432
        Me.LinkLabel22.TabStop = True
        Me.LinkLabel22.Text = "Prüfen"
        '
        'One_App
        '
        Me.One_App.Location = New System.Drawing.Point(968, 541)
        Me.One_App.Name = "One_App"
        Me.One_App.Size = New System.Drawing.Size(238, 20)
        Me.One_App.TabIndex = 431
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(553, 545)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(28, 13)
        Me.Label111.TabIndex = 430
        Me.Label111.Text = "oder"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(756, 545)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(28, 13)
        Me.Label112.TabIndex = 429
        Me.Label112.Text = "oder"
        '
        'ONE_APPST4
        '
        Me.ONE_APPST4.Location = New System.Drawing.Point(790, 541)
        Me.ONE_APPST4.Name = "ONE_APPST4"
        Me.ONE_APPST4.Size = New System.Drawing.Size(163, 20)
        Me.ONE_APPST4.TabIndex = 428
        '
        'ONE_APPST3
        '
        Me.ONE_APPST3.Location = New System.Drawing.Point(587, 541)
        Me.ONE_APPST3.Name = "ONE_APPST3"
        Me.ONE_APPST3.Size = New System.Drawing.Size(163, 20)
        Me.ONE_APPST3.TabIndex = 427
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(350, 545)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(28, 13)
        Me.Label113.TabIndex = 426
        Me.Label113.Text = "oder"
        '
        'ONE_APPST2
        '
        Me.ONE_APPST2.Location = New System.Drawing.Point(384, 541)
        Me.ONE_APPST2.Name = "ONE_APPST2"
        Me.ONE_APPST2.Size = New System.Drawing.Size(163, 20)
        Me.ONE_APPST2.TabIndex = 425
        '
        'ONE_APPST
        '
        Me.ONE_APPST.Location = New System.Drawing.Point(181, 541)
        Me.ONE_APPST.Name = "ONE_APPST"
        Me.ONE_APPST.Size = New System.Drawing.Size(163, 20)
        Me.ONE_APPST.TabIndex = 424
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(34, 545)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(92, 13)
        Me.Label114.TabIndex = 423
        Me.Label114.Text = "Fenster ONE APP"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(553, 519)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(28, 13)
        Me.Label110.TabIndex = 422
        Me.Label110.Text = "oder"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(756, 519)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(28, 13)
        Me.Label109.TabIndex = 421
        Me.Label109.Text = "oder"
        '
        'ONEST4
        '
        Me.ONEST4.Location = New System.Drawing.Point(790, 515)
        Me.ONEST4.Name = "ONEST4"
        Me.ONEST4.Size = New System.Drawing.Size(163, 20)
        Me.ONEST4.TabIndex = 420
        '
        'ONEST3
        '
        Me.ONEST3.Location = New System.Drawing.Point(587, 515)
        Me.ONEST3.Name = "ONEST3"
        Me.ONEST3.Size = New System.Drawing.Size(163, 20)
        Me.ONEST3.TabIndex = 419
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(756, 89)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(28, 13)
        Me.Label104.TabIndex = 418
        Me.Label104.Text = "oder"
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(756, 115)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(28, 13)
        Me.Label105.TabIndex = 417
        Me.Label105.Text = "oder"
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(756, 151)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(28, 13)
        Me.Label106.TabIndex = 416
        Me.Label106.Text = "oder"
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(756, 177)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(28, 13)
        Me.Label107.TabIndex = 415
        Me.Label107.Text = "oder"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(756, 63)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(28, 13)
        Me.Label108.TabIndex = 414
        Me.Label108.Text = "oder"
        '
        'NEVOSST4
        '
        Me.NEVOSST4.Location = New System.Drawing.Point(790, 174)
        Me.NEVOSST4.Name = "NEVOSST4"
        Me.NEVOSST4.Size = New System.Drawing.Size(163, 20)
        Me.NEVOSST4.TabIndex = 413
        '
        'VITASST4
        '
        Me.VITASST4.Location = New System.Drawing.Point(790, 148)
        Me.VITASST4.Name = "VITASST4"
        Me.VITASST4.Size = New System.Drawing.Size(163, 20)
        Me.VITASST4.TabIndex = 412
        '
        'METST4
        '
        Me.METST4.Location = New System.Drawing.Point(790, 112)
        Me.METST4.Name = "METST4"
        Me.METST4.Size = New System.Drawing.Size(163, 20)
        Me.METST4.TabIndex = 411
        '
        'BETST4
        '
        Me.BETST4.Location = New System.Drawing.Point(790, 86)
        Me.BETST4.Name = "BETST4"
        Me.BETST4.Size = New System.Drawing.Size(163, 20)
        Me.BETST4.TabIndex = 410
        '
        'VETST4
        '
        Me.VETST4.Location = New System.Drawing.Point(790, 60)
        Me.VETST4.Name = "VETST4"
        Me.VETST4.Size = New System.Drawing.Size(163, 20)
        Me.VETST4.TabIndex = 409
        '
        'NEVOSST3
        '
        Me.NEVOSST3.Location = New System.Drawing.Point(587, 174)
        Me.NEVOSST3.Name = "NEVOSST3"
        Me.NEVOSST3.Size = New System.Drawing.Size(163, 20)
        Me.NEVOSST3.TabIndex = 408
        '
        'VITASST3
        '
        Me.VITASST3.Location = New System.Drawing.Point(587, 148)
        Me.VITASST3.Name = "VITASST3"
        Me.VITASST3.Size = New System.Drawing.Size(163, 20)
        Me.VITASST3.TabIndex = 407
        '
        'METST3
        '
        Me.METST3.Location = New System.Drawing.Point(587, 112)
        Me.METST3.Name = "METST3"
        Me.METST3.Size = New System.Drawing.Size(163, 20)
        Me.METST3.TabIndex = 406
        '
        'BETST3
        '
        Me.BETST3.Location = New System.Drawing.Point(587, 86)
        Me.BETST3.Name = "BETST3"
        Me.BETST3.Size = New System.Drawing.Size(163, 20)
        Me.BETST3.TabIndex = 405
        '
        'VETST3
        '
        Me.VETST3.Location = New System.Drawing.Point(587, 60)
        Me.VETST3.Name = "VETST3"
        Me.VETST3.Size = New System.Drawing.Size(163, 20)
        Me.VETST3.TabIndex = 404
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(553, 177)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(28, 13)
        Me.Label103.TabIndex = 403
        Me.Label103.Text = "oder"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(553, 63)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(28, 13)
        Me.Label99.TabIndex = 402
        Me.Label99.Text = "oder"
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(553, 89)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(28, 13)
        Me.Label100.TabIndex = 401
        Me.Label100.Text = "oder"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(553, 151)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(28, 13)
        Me.Label101.TabIndex = 400
        Me.Label101.Text = "oder"
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(553, 115)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(28, 13)
        Me.Label102.TabIndex = 399
        Me.Label102.Text = "oder"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(756, 410)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(28, 13)
        Me.Label98.TabIndex = 398
        Me.Label98.Text = "oder"
        '
        'DIAMANT_TITANST4
        '
        Me.DIAMANT_TITANST4.Location = New System.Drawing.Point(790, 403)
        Me.DIAMANT_TITANST4.Name = "DIAMANT_TITANST4"
        Me.DIAMANT_TITANST4.Size = New System.Drawing.Size(163, 20)
        Me.DIAMANT_TITANST4.TabIndex = 397
        '
        'DIAMANT_TITANST3
        '
        Me.DIAMANT_TITANST3.Location = New System.Drawing.Point(587, 403)
        Me.DIAMANT_TITANST3.Name = "DIAMANT_TITANST3"
        Me.DIAMANT_TITANST3.Size = New System.Drawing.Size(163, 20)
        Me.DIAMANT_TITANST3.TabIndex = 396
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(553, 406)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(28, 13)
        Me.Label97.TabIndex = 395
        Me.Label97.Text = "oder"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(553, 380)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(28, 13)
        Me.Label96.TabIndex = 394
        Me.Label96.Text = "oder"
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(756, 380)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(28, 13)
        Me.Label95.TabIndex = 393
        Me.Label95.Text = "oder"
        '
        'RUBINST4
        '
        Me.RUBINST4.Location = New System.Drawing.Point(790, 377)
        Me.RUBINST4.Name = "RUBINST4"
        Me.RUBINST4.Size = New System.Drawing.Size(163, 20)
        Me.RUBINST4.TabIndex = 392
        '
        'RUBINST3
        '
        Me.RUBINST3.Location = New System.Drawing.Point(587, 377)
        Me.RUBINST3.Name = "RUBINST3"
        Me.RUBINST3.Size = New System.Drawing.Size(163, 20)
        Me.RUBINST3.TabIndex = 391
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(553, 213)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(28, 13)
        Me.Label94.TabIndex = 390
        Me.Label94.Text = "oder"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(553, 239)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(28, 13)
        Me.Label93.TabIndex = 389
        Me.Label93.Text = "oder"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(756, 213)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(28, 13)
        Me.Label92.TabIndex = 388
        Me.Label92.Text = "oder"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(756, 239)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(28, 13)
        Me.Label87.TabIndex = 387
        Me.Label87.Text = "oder"
        '
        'OPAL_ALUST4
        '
        Me.OPAL_ALUST4.Location = New System.Drawing.Point(790, 236)
        Me.OPAL_ALUST4.Name = "OPAL_ALUST4"
        Me.OPAL_ALUST4.Size = New System.Drawing.Size(163, 20)
        Me.OPAL_ALUST4.TabIndex = 386
        '
        'OPAL_ALUST3
        '
        Me.OPAL_ALUST3.Location = New System.Drawing.Point(587, 236)
        Me.OPAL_ALUST3.Name = "OPAL_ALUST3"
        Me.OPAL_ALUST3.Size = New System.Drawing.Size(163, 20)
        Me.OPAL_ALUST3.TabIndex = 385
        '
        'OPALST4
        '
        Me.OPALST4.Location = New System.Drawing.Point(790, 210)
        Me.OPALST4.Name = "OPALST4"
        Me.OPALST4.Size = New System.Drawing.Size(163, 20)
        Me.OPALST4.TabIndex = 384
        '
        'OPALST3
        '
        Me.OPALST3.Location = New System.Drawing.Point(587, 210)
        Me.OPALST3.Name = "OPALST3"
        Me.OPALST3.Size = New System.Drawing.Size(163, 20)
        Me.OPALST3.TabIndex = 383
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(756, 291)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(28, 13)
        Me.Label91.TabIndex = 382
        Me.Label91.Text = "oder"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(756, 317)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(28, 13)
        Me.Label90.TabIndex = 381
        Me.Label90.Text = "oder"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(756, 432)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(28, 13)
        Me.Label89.TabIndex = 380
        Me.Label89.Text = "oder"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(756, 458)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(28, 13)
        Me.Label88.TabIndex = 379
        Me.Label88.Text = "oder"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(756, 265)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(28, 13)
        Me.Label86.TabIndex = 378
        Me.Label86.Text = "oder"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.Location = New System.Drawing.Point(553, 458)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(28, 13)
        Me.Label85.TabIndex = 377
        Me.Label85.Text = "und"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(553, 432)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(28, 13)
        Me.Label84.TabIndex = 376
        Me.Label84.Text = "oder"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(553, 291)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(28, 13)
        Me.Label83.TabIndex = 375
        Me.Label83.Text = "oder"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(553, 265)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(28, 13)
        Me.Label82.TabIndex = 374
        Me.Label82.Text = "oder"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(553, 317)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(28, 13)
        Me.Label81.TabIndex = 373
        Me.Label81.Text = "und"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(350, 410)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(28, 13)
        Me.Label80.TabIndex = 372
        Me.Label80.Text = "oder"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(350, 432)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(28, 13)
        Me.Label79.TabIndex = 371
        Me.Label79.Text = "oder"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(350, 458)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(28, 13)
        Me.Label78.TabIndex = 370
        Me.Label78.Text = "oder"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(350, 519)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(28, 13)
        Me.Label77.TabIndex = 369
        Me.Label77.Text = "oder"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(350, 89)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(28, 13)
        Me.Label76.TabIndex = 368
        Me.Label76.Text = "oder"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(350, 115)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(28, 13)
        Me.Label75.TabIndex = 367
        Me.Label75.Text = "oder"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(350, 151)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(28, 13)
        Me.Label74.TabIndex = 366
        Me.Label74.Text = "oder"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(350, 177)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(28, 13)
        Me.Label73.TabIndex = 365
        Me.Label73.Text = "oder"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(350, 213)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(28, 13)
        Me.Label72.TabIndex = 364
        Me.Label72.Text = "oder"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(350, 239)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(28, 13)
        Me.Label71.TabIndex = 363
        Me.Label71.Text = "oder"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(350, 265)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(28, 13)
        Me.Label70.TabIndex = 362
        Me.Label70.Text = "oder"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(350, 291)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(28, 13)
        Me.Label69.TabIndex = 361
        Me.Label69.Text = "oder"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(350, 317)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(28, 13)
        Me.Label68.TabIndex = 360
        Me.Label68.Text = "oder"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(350, 380)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(28, 13)
        Me.Label67.TabIndex = 359
        Me.Label67.Text = "oder"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(350, 63)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(28, 13)
        Me.Label66.TabIndex = 358
        Me.Label66.Text = "oder"
        '
        'PLATIN_SERIEST4
        '
        Me.PLATIN_SERIEST4.Location = New System.Drawing.Point(790, 429)
        Me.PLATIN_SERIEST4.Name = "PLATIN_SERIEST4"
        Me.PLATIN_SERIEST4.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_SERIEST4.TabIndex = 357
        '
        'PLATIN_SERIEST3
        '
        Me.PLATIN_SERIEST3.Location = New System.Drawing.Point(587, 429)
        Me.PLATIN_SERIEST3.Name = "PLATIN_SERIEST3"
        Me.PLATIN_SERIEST3.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_SERIEST3.TabIndex = 356
        '
        'SAFIR_SERIEST4
        '
        Me.SAFIR_SERIEST4.Location = New System.Drawing.Point(790, 288)
        Me.SAFIR_SERIEST4.Name = "SAFIR_SERIEST4"
        Me.SAFIR_SERIEST4.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_SERIEST4.TabIndex = 355
        '
        'SAFIR_SERIEST3
        '
        Me.SAFIR_SERIEST3.Location = New System.Drawing.Point(587, 288)
        Me.SAFIR_SERIEST3.Name = "SAFIR_SERIEST3"
        Me.SAFIR_SERIEST3.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_SERIEST3.TabIndex = 354
        '
        'TOPAS_SERIEST4
        '
        Me.TOPAS_SERIEST4.Location = New System.Drawing.Point(790, 262)
        Me.TOPAS_SERIEST4.Name = "TOPAS_SERIEST4"
        Me.TOPAS_SERIEST4.Size = New System.Drawing.Size(163, 20)
        Me.TOPAS_SERIEST4.TabIndex = 353
        '
        'TOPAS_SERIEST3
        '
        Me.TOPAS_SERIEST3.Location = New System.Drawing.Point(587, 262)
        Me.TOPAS_SERIEST3.Name = "TOPAS_SERIEST3"
        Me.TOPAS_SERIEST3.Size = New System.Drawing.Size(163, 20)
        Me.TOPAS_SERIEST3.TabIndex = 352
        '
        'PLATIN_BLUEST4
        '
        Me.PLATIN_BLUEST4.Location = New System.Drawing.Point(790, 455)
        Me.PLATIN_BLUEST4.Name = "PLATIN_BLUEST4"
        Me.PLATIN_BLUEST4.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_BLUEST4.TabIndex = 351
        '
        'PLATIN_BLUEST3
        '
        Me.PLATIN_BLUEST3.Location = New System.Drawing.Point(587, 455)
        Me.PLATIN_BLUEST3.Name = "PLATIN_BLUEST3"
        Me.PLATIN_BLUEST3.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_BLUEST3.TabIndex = 350
        '
        'SAFIR_BLUEST4
        '
        Me.SAFIR_BLUEST4.Location = New System.Drawing.Point(790, 314)
        Me.SAFIR_BLUEST4.Name = "SAFIR_BLUEST4"
        Me.SAFIR_BLUEST4.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_BLUEST4.TabIndex = 349
        '
        'SAFIR_BLUEST3
        '
        Me.SAFIR_BLUEST3.Location = New System.Drawing.Point(587, 314)
        Me.SAFIR_BLUEST3.Name = "SAFIR_BLUEST3"
        Me.SAFIR_BLUEST3.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_BLUEST3.TabIndex = 348
        '
        'ONEST2
        '
        Me.ONEST2.Location = New System.Drawing.Point(384, 515)
        Me.ONEST2.Name = "ONEST2"
        Me.ONEST2.Size = New System.Drawing.Size(163, 20)
        Me.ONEST2.TabIndex = 347
        '
        'PLATIN_BLUEST2
        '
        Me.PLATIN_BLUEST2.Location = New System.Drawing.Point(384, 455)
        Me.PLATIN_BLUEST2.Name = "PLATIN_BLUEST2"
        Me.PLATIN_BLUEST2.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_BLUEST2.TabIndex = 346
        '
        'PLATIN_SERIEST2
        '
        Me.PLATIN_SERIEST2.Location = New System.Drawing.Point(384, 429)
        Me.PLATIN_SERIEST2.Name = "PLATIN_SERIEST2"
        Me.PLATIN_SERIEST2.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_SERIEST2.TabIndex = 345
        '
        'DIAMANT_TITANST2
        '
        Me.DIAMANT_TITANST2.Location = New System.Drawing.Point(384, 403)
        Me.DIAMANT_TITANST2.Name = "DIAMANT_TITANST2"
        Me.DIAMANT_TITANST2.Size = New System.Drawing.Size(163, 20)
        Me.DIAMANT_TITANST2.TabIndex = 344
        '
        'RUBINST2
        '
        Me.RUBINST2.Location = New System.Drawing.Point(384, 377)
        Me.RUBINST2.Name = "RUBINST2"
        Me.RUBINST2.Size = New System.Drawing.Size(163, 20)
        Me.RUBINST2.TabIndex = 343
        '
        'SAFIR_BLUEST2
        '
        Me.SAFIR_BLUEST2.Location = New System.Drawing.Point(384, 314)
        Me.SAFIR_BLUEST2.Name = "SAFIR_BLUEST2"
        Me.SAFIR_BLUEST2.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_BLUEST2.TabIndex = 342
        '
        'SAFIR_SERIEST2
        '
        Me.SAFIR_SERIEST2.Location = New System.Drawing.Point(384, 288)
        Me.SAFIR_SERIEST2.Name = "SAFIR_SERIEST2"
        Me.SAFIR_SERIEST2.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_SERIEST2.TabIndex = 341
        '
        'TOPAS_SERIEST2
        '
        Me.TOPAS_SERIEST2.Location = New System.Drawing.Point(384, 262)
        Me.TOPAS_SERIEST2.Name = "TOPAS_SERIEST2"
        Me.TOPAS_SERIEST2.Size = New System.Drawing.Size(163, 20)
        Me.TOPAS_SERIEST2.TabIndex = 340
        '
        'OPAL_ALUST2
        '
        Me.OPAL_ALUST2.Location = New System.Drawing.Point(384, 236)
        Me.OPAL_ALUST2.Name = "OPAL_ALUST2"
        Me.OPAL_ALUST2.Size = New System.Drawing.Size(163, 20)
        Me.OPAL_ALUST2.TabIndex = 339
        '
        'OPALST2
        '
        Me.OPALST2.Location = New System.Drawing.Point(384, 210)
        Me.OPALST2.Name = "OPALST2"
        Me.OPALST2.Size = New System.Drawing.Size(163, 20)
        Me.OPALST2.TabIndex = 338
        '
        'NEVOSST2
        '
        Me.NEVOSST2.Location = New System.Drawing.Point(384, 174)
        Me.NEVOSST2.Name = "NEVOSST2"
        Me.NEVOSST2.Size = New System.Drawing.Size(163, 20)
        Me.NEVOSST2.TabIndex = 337
        '
        'VITASST2
        '
        Me.VITASST2.Location = New System.Drawing.Point(384, 148)
        Me.VITASST2.Name = "VITASST2"
        Me.VITASST2.Size = New System.Drawing.Size(163, 20)
        Me.VITASST2.TabIndex = 336
        '
        'METST2
        '
        Me.METST2.Location = New System.Drawing.Point(384, 112)
        Me.METST2.Name = "METST2"
        Me.METST2.Size = New System.Drawing.Size(163, 20)
        Me.METST2.TabIndex = 335
        '
        'BETST2
        '
        Me.BETST2.Location = New System.Drawing.Point(384, 86)
        Me.BETST2.Name = "BETST2"
        Me.BETST2.Size = New System.Drawing.Size(163, 20)
        Me.BETST2.TabIndex = 334
        '
        'VETST2
        '
        Me.VETST2.Location = New System.Drawing.Point(384, 60)
        Me.VETST2.Name = "VETST2"
        Me.VETST2.Size = New System.Drawing.Size(163, 20)
        Me.VETST2.TabIndex = 333
        '
        'ONEST
        '
        Me.ONEST.Location = New System.Drawing.Point(181, 515)
        Me.ONEST.Name = "ONEST"
        Me.ONEST.Size = New System.Drawing.Size(163, 20)
        Me.ONEST.TabIndex = 332
        '
        'PLATIN_BLUEST
        '
        Me.PLATIN_BLUEST.Location = New System.Drawing.Point(181, 455)
        Me.PLATIN_BLUEST.Name = "PLATIN_BLUEST"
        Me.PLATIN_BLUEST.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_BLUEST.TabIndex = 331
        '
        'PLATIN_SERIEST
        '
        Me.PLATIN_SERIEST.Location = New System.Drawing.Point(181, 429)
        Me.PLATIN_SERIEST.Name = "PLATIN_SERIEST"
        Me.PLATIN_SERIEST.Size = New System.Drawing.Size(163, 20)
        Me.PLATIN_SERIEST.TabIndex = 330
        '
        'DIAMANT_TITANST
        '
        Me.DIAMANT_TITANST.Location = New System.Drawing.Point(181, 403)
        Me.DIAMANT_TITANST.Name = "DIAMANT_TITANST"
        Me.DIAMANT_TITANST.Size = New System.Drawing.Size(163, 20)
        Me.DIAMANT_TITANST.TabIndex = 329
        '
        'RUBINST
        '
        Me.RUBINST.Location = New System.Drawing.Point(181, 377)
        Me.RUBINST.Name = "RUBINST"
        Me.RUBINST.Size = New System.Drawing.Size(163, 20)
        Me.RUBINST.TabIndex = 328
        '
        'SAFIR_BLUEST
        '
        Me.SAFIR_BLUEST.Location = New System.Drawing.Point(181, 314)
        Me.SAFIR_BLUEST.Name = "SAFIR_BLUEST"
        Me.SAFIR_BLUEST.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_BLUEST.TabIndex = 327
        '
        'SAFIR_SERIEST
        '
        Me.SAFIR_SERIEST.Location = New System.Drawing.Point(181, 288)
        Me.SAFIR_SERIEST.Name = "SAFIR_SERIEST"
        Me.SAFIR_SERIEST.Size = New System.Drawing.Size(163, 20)
        Me.SAFIR_SERIEST.TabIndex = 326
        '
        'TOPAS_SERIEST
        '
        Me.TOPAS_SERIEST.Location = New System.Drawing.Point(181, 262)
        Me.TOPAS_SERIEST.Name = "TOPAS_SERIEST"
        Me.TOPAS_SERIEST.Size = New System.Drawing.Size(163, 20)
        Me.TOPAS_SERIEST.TabIndex = 325
        '
        'OPAL_ALUST
        '
        Me.OPAL_ALUST.Location = New System.Drawing.Point(181, 236)
        Me.OPAL_ALUST.Name = "OPAL_ALUST"
        Me.OPAL_ALUST.Size = New System.Drawing.Size(163, 20)
        Me.OPAL_ALUST.TabIndex = 324
        '
        'OPALST
        '
        Me.OPALST.Location = New System.Drawing.Point(181, 210)
        Me.OPALST.Name = "OPALST"
        Me.OPALST.Size = New System.Drawing.Size(163, 20)
        Me.OPALST.TabIndex = 323
        '
        'NEVOSST
        '
        Me.NEVOSST.Location = New System.Drawing.Point(181, 174)
        Me.NEVOSST.Name = "NEVOSST"
        Me.NEVOSST.Size = New System.Drawing.Size(163, 20)
        Me.NEVOSST.TabIndex = 322
        '
        'VITASST
        '
        Me.VITASST.Location = New System.Drawing.Point(181, 148)
        Me.VITASST.Name = "VITASST"
        Me.VITASST.Size = New System.Drawing.Size(163, 20)
        Me.VITASST.TabIndex = 321
        '
        'METST
        '
        Me.METST.Location = New System.Drawing.Point(181, 112)
        Me.METST.Name = "METST"
        Me.METST.Size = New System.Drawing.Size(163, 20)
        Me.METST.TabIndex = 320
        '
        'BETST
        '
        Me.BETST.Location = New System.Drawing.Point(181, 86)
        Me.BETST.Name = "BETST"
        Me.BETST.Size = New System.Drawing.Size(163, 20)
        Me.BETST.TabIndex = 319
        '
        'VETST
        '
        Me.VETST.Location = New System.Drawing.Point(181, 60)
        Me.VETST.Name = "VETST"
        Me.VETST.Size = New System.Drawing.Size(163, 20)
        Me.VETST.TabIndex = 318
        '
        'LinkLabel20
        '
        Me.LinkLabel20.AutoSize = True
        Me.LinkLabel20.Location = New System.Drawing.Point(1183, 573)
        Me.LinkLabel20.Name = "LinkLabel20"
        Me.LinkLabel20.Size = New System.Drawing.Size(67, 13)
        Me.LinkLabel20.TabIndex = 317
        Me.LinkLabel20.TabStop = True
        Me.LinkLabel20.Text = "ALLE Prüfen"
        Me.LinkLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel16
        '
        Me.LinkLabel16.AutoSize = True
        Me.LinkLabel16.Location = New System.Drawing.Point(1212, 406)
        Me.LinkLabel16.Name = "LinkLabel16"
        Me.LinkLabel16.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel16.TabIndex = 316
        Me.LinkLabel16.TabStop = True
        Me.LinkLabel16.Text = "Prüfen"
        '
        'LinkLabel15
        '
        Me.LinkLabel15.AutoSize = True
        Me.LinkLabel15.Location = New System.Drawing.Point(1212, 432)
        Me.LinkLabel15.Name = "LinkLabel15"
        Me.LinkLabel15.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel15.TabIndex = 315
        Me.LinkLabel15.TabStop = True
        Me.LinkLabel15.Text = "Prüfen"
        '
        'LinkLabel14
        '
        Me.LinkLabel14.AutoSize = True
        Me.LinkLabel14.Location = New System.Drawing.Point(1212, 458)
        Me.LinkLabel14.Name = "LinkLabel14"
        Me.LinkLabel14.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel14.TabIndex = 314
        Me.LinkLabel14.TabStop = True
        Me.LinkLabel14.Text = "Prüfen"
        '
        'LinkLabel13
        '
        Me.LinkLabel13.AutoSize = True
        Me.LinkLabel13.Location = New System.Drawing.Point(1212, 519)
        Me.LinkLabel13.Name = "LinkLabel13"
        Me.LinkLabel13.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel13.TabIndex = 313
        Me.LinkLabel13.TabStop = True
        Me.LinkLabel13.Text = "Prüfen"
        '
        'LinkLabel12
        '
        Me.LinkLabel12.AutoSize = True
        Me.LinkLabel12.Location = New System.Drawing.Point(1212, 89)
        Me.LinkLabel12.Name = "LinkLabel12"
        Me.LinkLabel12.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel12.TabIndex = 312
        Me.LinkLabel12.TabStop = True
        Me.LinkLabel12.Text = "Prüfen"
        '
        'LinkLabel11
        '
        Me.LinkLabel11.AutoSize = True
        Me.LinkLabel11.Location = New System.Drawing.Point(1212, 115)
        Me.LinkLabel11.Name = "LinkLabel11"
        Me.LinkLabel11.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel11.TabIndex = 311
        Me.LinkLabel11.TabStop = True
        Me.LinkLabel11.Text = "Prüfen"
        '
        'LinkLabel10
        '
        Me.LinkLabel10.AutoSize = True
        Me.LinkLabel10.Location = New System.Drawing.Point(1212, 151)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel10.TabIndex = 310
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Text = "Prüfen"
        '
        'LinkLabel9
        '
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.Location = New System.Drawing.Point(1212, 177)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel9.TabIndex = 309
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "Prüfen"
        '
        'LinkLabel8
        '
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.Location = New System.Drawing.Point(1212, 380)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel8.TabIndex = 308
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Text = "Prüfen"
        '
        'LinkLabel7
        '
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.Location = New System.Drawing.Point(1212, 291)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel7.TabIndex = 307
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "Prüfen"
        '
        'LinkLabel6
        '
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.Location = New System.Drawing.Point(1212, 317)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel6.TabIndex = 306
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "Prüfen"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(1212, 213)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel5.TabIndex = 305
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "Prüfen"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(1212, 239)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel4.TabIndex = 304
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Prüfen"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(1212, 265)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel3.TabIndex = 303
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Prüfen"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(1212, 63)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel2.TabIndex = 302
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Prüfen"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(34, 519)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 13)
        Me.Label45.TabIndex = 301
        Me.Label45.Text = "Fenster ONE"
        '
        'One
        '
        Me.One.Location = New System.Drawing.Point(968, 516)
        Me.One.Name = "One"
        Me.One.Size = New System.Drawing.Size(238, 20)
        Me.One.TabIndex = 300
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(34, 458)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(114, 13)
        Me.Label47.TabIndex = 299
        Me.Label47.Text = "Fenster PLATIN BLUE"
        '
        'Platin_Blue
        '
        Me.Platin_Blue.Location = New System.Drawing.Point(968, 455)
        Me.Platin_Blue.Name = "Platin_Blue"
        Me.Platin_Blue.Size = New System.Drawing.Size(238, 20)
        Me.Platin_Blue.TabIndex = 298
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(34, 432)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(118, 13)
        Me.Label48.TabIndex = 297
        Me.Label48.Text = "Fenster PLATIN SERIE"
        '
        'Platin_Serie
        '
        Me.Platin_Serie.Location = New System.Drawing.Point(968, 429)
        Me.Platin_Serie.Name = "Platin_Serie"
        Me.Platin_Serie.Size = New System.Drawing.Size(238, 20)
        Me.Platin_Serie.TabIndex = 296
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(34, 406)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(137, 13)
        Me.Label49.TabIndex = 295
        Me.Label49.Text = "Fenster DIAMANT / TITAN"
        '
        'Diamant_Titan
        '
        Me.Diamant_Titan.Location = New System.Drawing.Point(968, 403)
        Me.Diamant_Titan.Name = "Diamant_Titan"
        Me.Diamant_Titan.Size = New System.Drawing.Size(238, 20)
        Me.Diamant_Titan.TabIndex = 294
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(34, 380)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(79, 13)
        Me.Label50.TabIndex = 293
        Me.Label50.Text = "Fenster RUBIN"
        '
        'Rubin
        '
        Me.Rubin.Location = New System.Drawing.Point(968, 377)
        Me.Rubin.Name = "Rubin"
        Me.Rubin.Size = New System.Drawing.Size(238, 20)
        Me.Rubin.TabIndex = 292
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(33, 317)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(107, 13)
        Me.Label46.TabIndex = 291
        Me.Label46.Text = "Fenster SAFIR BLUE"
        '
        'SafirBlue
        '
        Me.SafirBlue.Location = New System.Drawing.Point(968, 314)
        Me.SafirBlue.Name = "SafirBlue"
        Me.SafirBlue.Size = New System.Drawing.Size(238, 20)
        Me.SafirBlue.TabIndex = 290
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(33, 291)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(111, 13)
        Me.Label43.TabIndex = 289
        Me.Label43.Text = "Fenster SAFIR SERIE"
        '
        'Safir_Serie
        '
        Me.Safir_Serie.Location = New System.Drawing.Point(968, 288)
        Me.Safir_Serie.Name = "Safir_Serie"
        Me.Safir_Serie.Size = New System.Drawing.Size(238, 20)
        Me.Safir_Serie.TabIndex = 288
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(33, 265)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(116, 13)
        Me.Label44.TabIndex = 287
        Me.Label44.Text = "Fenster TOPAS SERIE"
        '
        'Topas_Serie
        '
        Me.Topas_Serie.Location = New System.Drawing.Point(968, 262)
        Me.Topas_Serie.Name = "Topas_Serie"
        Me.Topas_Serie.Size = New System.Drawing.Size(238, 20)
        Me.Topas_Serie.TabIndex = 286
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(33, 239)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(97, 13)
        Me.Label41.TabIndex = 285
        Me.Label41.Text = "Fenster OPAL ALU"
        '
        'Opal_Alu
        '
        Me.Opal_Alu.Location = New System.Drawing.Point(968, 236)
        Me.Opal_Alu.Name = "Opal_Alu"
        Me.Opal_Alu.Size = New System.Drawing.Size(238, 20)
        Me.Opal_Alu.TabIndex = 284
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(33, 213)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(73, 13)
        Me.Label42.TabIndex = 283
        Me.Label42.Text = "Fenster OPAL"
        '
        'Opal
        '
        Me.Opal.Location = New System.Drawing.Point(968, 210)
        Me.Opal.Name = "Opal"
        Me.Opal.Size = New System.Drawing.Size(238, 20)
        Me.Opal.TabIndex = 282
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(33, 177)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(96, 13)
        Me.Label40.TabIndex = 281
        Me.Label40.Text = "Haustüren NEVOS"
        '
        'NEVOS
        '
        Me.NEVOS.Location = New System.Drawing.Point(968, 174)
        Me.NEVOS.Name = "NEVOS"
        Me.NEVOS.Size = New System.Drawing.Size(238, 20)
        Me.NEVOS.TabIndex = 280
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(33, 151)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(90, 13)
        Me.Label39.TabIndex = 279
        Me.Label39.Text = "Haustüren VITAS"
        '
        'VITAS
        '
        Me.VITAS.Location = New System.Drawing.Point(968, 148)
        Me.VITAS.Name = "VITAS"
        Me.VITAS.Size = New System.Drawing.Size(238, 20)
        Me.VITAS.TabIndex = 278
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(33, 115)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(84, 13)
        Me.Label38.TabIndex = 277
        Me.Label38.Text = "Innentüren MET"
        '
        'MET
        '
        Me.MET.Location = New System.Drawing.Point(968, 112)
        Me.MET.Name = "MET"
        Me.MET.Size = New System.Drawing.Size(238, 20)
        Me.MET.TabIndex = 276
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(33, 89)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(82, 13)
        Me.Label37.TabIndex = 275
        Me.Label37.Text = "Innentüren BET"
        '
        'BET
        '
        Me.BET.Location = New System.Drawing.Point(968, 86)
        Me.BET.Name = "BET"
        Me.BET.Size = New System.Drawing.Size(238, 20)
        Me.BET.TabIndex = 274
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(33, 63)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 13)
        Me.Label36.TabIndex = 273
        Me.Label36.Text = "Innentüren VET"
        '
        'VET
        '
        Me.VET.Location = New System.Drawing.Point(968, 60)
        Me.VET.Name = "VET"
        Me.VET.Size = New System.Drawing.Size(238, 20)
        Me.VET.TabIndex = 272
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label122)
        Me.TabPage5.Controls.Add(Me.Label121)
        Me.TabPage5.Controls.Add(Me.Button15)
        Me.TabPage5.Controls.Add(Me.Button14)
        Me.TabPage5.Controls.Add(Me.Button13)
        Me.TabPage5.Controls.Add(Me.Button12)
        Me.TabPage5.Controls.Add(Me.Label55)
        Me.TabPage5.Controls.Add(Me.Label54)
        Me.TabPage5.Controls.Add(Me.DateTimePicker2)
        Me.TabPage5.Controls.Add(Me.DateTimePicker1)
        Me.TabPage5.Controls.Add(Me.Label53)
        Me.TabPage5.Controls.Add(Me.Button11)
        Me.TabPage5.Controls.Add(Me.Label52)
        Me.TabPage5.Controls.Add(Me.AdditionalDoc)
        Me.TabPage5.Controls.Add(Me.Label65)
        Me.TabPage5.Controls.Add(Me.Label64)
        Me.TabPage5.Controls.Add(Me.GDoc4TimePickerBis)
        Me.TabPage5.Controls.Add(Me.GDoc4TimePickerVon)
        Me.TabPage5.Controls.Add(Me.LinkLabel21)
        Me.TabPage5.Controls.Add(Me.Label62)
        Me.TabPage5.Controls.Add(Me.SearchStr4GDocID)
        Me.TabPage5.Controls.Add(Me.Label63)
        Me.TabPage5.Controls.Add(Me.SearchStr4)
        Me.TabPage5.Controls.Add(Me.LinkLabel19)
        Me.TabPage5.Controls.Add(Me.LinkLabel18)
        Me.TabPage5.Controls.Add(Me.LinkLabel17)
        Me.TabPage5.Controls.Add(Me.Label60)
        Me.TabPage5.Controls.Add(Me.SearchStr3GDocID)
        Me.TabPage5.Controls.Add(Me.Label61)
        Me.TabPage5.Controls.Add(Me.SearchStr3)
        Me.TabPage5.Controls.Add(Me.Label58)
        Me.TabPage5.Controls.Add(Me.SearchStr2GDocID)
        Me.TabPage5.Controls.Add(Me.Label59)
        Me.TabPage5.Controls.Add(Me.SearchStr2)
        Me.TabPage5.Controls.Add(Me.Label56)
        Me.TabPage5.Controls.Add(Me.SearchStr1GDocID)
        Me.TabPage5.Controls.Add(Me.Label57)
        Me.TabPage5.Controls.Add(Me.SearchStr1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(1282, 646)
        Me.TabPage5.TabIndex = 7
        Me.TabPage5.Text = "Weitere Produkte / Infos"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(521, 48)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(423, 13)
        Me.Label122.TabIndex = 119
        Me.Label122.Text = "Geben Sie bitte hier die ""Google Drive FileID"" ein oder wählen Sie eine lokale Da" &
    "tei aus."
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(146, 48)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(227, 13)
        Me.Label121.TabIndex = 118
        Me.Label121.Text = "Geben Sie bitte hier das zu suchende Wort ein"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(1076, 151)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(136, 23)
        Me.Button15.TabIndex = 117
        Me.Button15.Text = "Lokalen Pfad festlegen ..."
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(1076, 124)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(136, 23)
        Me.Button14.TabIndex = 116
        Me.Button14.Text = "Lokalen Pfad festlegen ..."
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Visible = False
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(1076, 99)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(136, 23)
        Me.Button13.TabIndex = 115
        Me.Button13.Text = "Lokalen Pfad festlegen ..."
        Me.Button13.UseVisualStyleBackColor = True
        Me.Button13.Visible = False
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(1076, 71)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(136, 23)
        Me.Button12.TabIndex = 114
        Me.Button12.Text = "Lokalen Pfad festlegen ..."
        Me.Button12.UseVisualStyleBackColor = True
        Me.Button12.Visible = False
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(929, 229)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(23, 13)
        Me.Label55.TabIndex = 113
        Me.Label55.Text = "bis:"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(780, 229)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(28, 13)
        Me.Label54.TabIndex = 112
        Me.Label54.Text = "von:"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(958, 226)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(102, 20)
        Me.DateTimePicker2.TabIndex = 111
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(814, 226)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(102, 20)
        Me.DateTimePicker1.TabIndex = 106
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(146, 254)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(998, 58)
        Me.Label53.TabIndex = 110
        Me.Label53.Text = resources.GetString("Label53.Text")
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(1076, 224)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(136, 23)
        Me.Button11.TabIndex = 109
        Me.Button11.Text = "Lokalen Pfad festlegen ..."
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(23, 229)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(118, 13)
        Me.Label52.TabIndex = 108
        Me.Label52.Text = "Zusätzliches Dokument"
        '
        'AdditionalDoc
        '
        Me.AdditionalDoc.Location = New System.Drawing.Point(149, 226)
        Me.AdditionalDoc.Name = "AdditionalDoc"
        Me.AdditionalDoc.Size = New System.Drawing.Size(612, 20)
        Me.AdditionalDoc.TabIndex = 107
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(937, 156)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(20, 13)
        Me.Label65.TabIndex = 105
        Me.Label65.Text = "bis"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(783, 156)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(25, 13)
        Me.Label64.TabIndex = 104
        Me.Label64.Text = "von"
        '
        'GDoc4TimePickerBis
        '
        Me.GDoc4TimePickerBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.GDoc4TimePickerBis.Location = New System.Drawing.Point(963, 152)
        Me.GDoc4TimePickerBis.Name = "GDoc4TimePickerBis"
        Me.GDoc4TimePickerBis.Size = New System.Drawing.Size(102, 20)
        Me.GDoc4TimePickerBis.TabIndex = 103
        '
        'GDoc4TimePickerVon
        '
        Me.GDoc4TimePickerVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.GDoc4TimePickerVon.Location = New System.Drawing.Point(814, 152)
        Me.GDoc4TimePickerVon.Name = "GDoc4TimePickerVon"
        Me.GDoc4TimePickerVon.Size = New System.Drawing.Size(102, 20)
        Me.GDoc4TimePickerVon.TabIndex = 102
        '
        'LinkLabel21
        '
        Me.LinkLabel21.AutoSize = True
        Me.LinkLabel21.Location = New System.Drawing.Point(1219, 155)
        Me.LinkLabel21.Name = "LinkLabel21"
        Me.LinkLabel21.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel21.TabIndex = 101
        Me.LinkLabel21.TabStop = True
        Me.LinkLabel21.Text = "Prüfen"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(413, 155)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(99, 13)
        Me.Label62.TabIndex = 100
        Me.Label62.Text = "Google Drive FileID"
        '
        'SearchStr4GDocID
        '
        Me.SearchStr4GDocID.Location = New System.Drawing.Point(524, 152)
        Me.SearchStr4GDocID.Name = "SearchStr4GDocID"
        Me.SearchStr4GDocID.Size = New System.Drawing.Size(253, 20)
        Me.SearchStr4GDocID.TabIndex = 99
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(23, 152)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(71, 13)
        Me.Label63.TabIndex = 98
        Me.Label63.Text = "Such-String 4"
        '
        'SearchStr4
        '
        Me.SearchStr4.Location = New System.Drawing.Point(149, 149)
        Me.SearchStr4.Name = "SearchStr4"
        Me.SearchStr4.Size = New System.Drawing.Size(237, 20)
        Me.SearchStr4.TabIndex = 97
        '
        'LinkLabel19
        '
        Me.LinkLabel19.AutoSize = True
        Me.LinkLabel19.Location = New System.Drawing.Point(1219, 76)
        Me.LinkLabel19.Name = "LinkLabel19"
        Me.LinkLabel19.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel19.TabIndex = 96
        Me.LinkLabel19.TabStop = True
        Me.LinkLabel19.Text = "Prüfen"
        '
        'LinkLabel18
        '
        Me.LinkLabel18.AutoSize = True
        Me.LinkLabel18.Location = New System.Drawing.Point(1219, 103)
        Me.LinkLabel18.Name = "LinkLabel18"
        Me.LinkLabel18.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel18.TabIndex = 95
        Me.LinkLabel18.TabStop = True
        Me.LinkLabel18.Text = "Prüfen"
        '
        'LinkLabel17
        '
        Me.LinkLabel17.AutoSize = True
        Me.LinkLabel17.Location = New System.Drawing.Point(1219, 129)
        Me.LinkLabel17.Name = "LinkLabel17"
        Me.LinkLabel17.Size = New System.Drawing.Size(38, 13)
        Me.LinkLabel17.TabIndex = 94
        Me.LinkLabel17.TabStop = True
        Me.LinkLabel17.Text = "Prüfen"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(413, 129)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(99, 13)
        Me.Label60.TabIndex = 93
        Me.Label60.Text = "Google Drive FileID"
        '
        'SearchStr3GDocID
        '
        Me.SearchStr3GDocID.Location = New System.Drawing.Point(524, 126)
        Me.SearchStr3GDocID.Name = "SearchStr3GDocID"
        Me.SearchStr3GDocID.Size = New System.Drawing.Size(546, 20)
        Me.SearchStr3GDocID.TabIndex = 92
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(23, 126)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(71, 13)
        Me.Label61.TabIndex = 91
        Me.Label61.Text = "Such-String 3"
        '
        'SearchStr3
        '
        Me.SearchStr3.Location = New System.Drawing.Point(149, 123)
        Me.SearchStr3.Name = "SearchStr3"
        Me.SearchStr3.Size = New System.Drawing.Size(237, 20)
        Me.SearchStr3.TabIndex = 90
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(413, 103)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(99, 13)
        Me.Label58.TabIndex = 89
        Me.Label58.Text = "Google Drive FileID"
        '
        'SearchStr2GDocID
        '
        Me.SearchStr2GDocID.Location = New System.Drawing.Point(524, 100)
        Me.SearchStr2GDocID.Name = "SearchStr2GDocID"
        Me.SearchStr2GDocID.Size = New System.Drawing.Size(546, 20)
        Me.SearchStr2GDocID.TabIndex = 88
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(23, 100)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(71, 13)
        Me.Label59.TabIndex = 87
        Me.Label59.Text = "Such-String 2"
        '
        'SearchStr2
        '
        Me.SearchStr2.Location = New System.Drawing.Point(149, 97)
        Me.SearchStr2.Name = "SearchStr2"
        Me.SearchStr2.Size = New System.Drawing.Size(237, 20)
        Me.SearchStr2.TabIndex = 86
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(413, 76)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(99, 13)
        Me.Label56.TabIndex = 85
        Me.Label56.Text = "Google Drive FileID"
        '
        'SearchStr1GDocID
        '
        Me.SearchStr1GDocID.AccessibleDescription = ""
        Me.SearchStr1GDocID.Location = New System.Drawing.Point(524, 73)
        Me.SearchStr1GDocID.Name = "SearchStr1GDocID"
        Me.SearchStr1GDocID.Size = New System.Drawing.Size(546, 20)
        Me.SearchStr1GDocID.TabIndex = 84
        Me.SearchStr1GDocID.Tag = ""
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(23, 76)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(71, 13)
        Me.Label57.TabIndex = 83
        Me.Label57.Text = "Such-String 1"
        '
        'SearchStr1
        '
        Me.SearchStr1.Location = New System.Drawing.Point(149, 73)
        Me.SearchStr1.Name = "SearchStr1"
        Me.SearchStr1.Size = New System.Drawing.Size(237, 20)
        Me.SearchStr1.TabIndex = 82
        '
        'RegexAngebotNr
        '
        Me.RegexAngebotNr.Location = New System.Drawing.Point(163, 103)
        Me.RegexAngebotNr.Name = "RegexAngebotNr"
        Me.RegexAngebotNr.Size = New System.Drawing.Size(499, 20)
        Me.RegexAngebotNr.TabIndex = 48
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(19, 106)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(104, 13)
        Me.Label123.TabIndex = 49
        Me.Label123.Text = "Regex: Angebot-Nr.:"
        '
        'Optionen
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1305, 718)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Optionen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Optionen"
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
