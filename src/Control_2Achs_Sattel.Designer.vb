<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control_2Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Control_2Achs_Sattel))
        Me.Label31 = New System.Windows.Forms.Label
        Me.TextCheckedBerechnung = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ButtonStartCalc = New System.Windows.Forms.Button
        Me.Label48 = New System.Windows.Forms.Label
        Me.LabelZeichnungWB = New System.Windows.Forms.Label
        Me.LabelZeichnungX2 = New System.Windows.Forms.Label
        Me.LabelZeichnungX1 = New System.Windows.Forms.Label
        Me.LabelZeichnungLaenge = New System.Windows.Forms.Label
        Me.TextLeerVA = New System.Windows.Forms.TextBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.TextBeschreibung3 = New System.Windows.Forms.TextBox
        Me.TextBeschreibung2 = New System.Windows.Forms.TextBox
        Me.TextBeschreibung1 = New System.Windows.Forms.TextBox
        Me.TextFahrerBeschreibung = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.TextBeschreibung3X1 = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.TextBeschreibung2X1 = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.TextBeschreibung1X1 = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.TextFahrerX1 = New System.Windows.Forms.TextBox
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.TextBeschreibungGew3 = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TextBeschreibungGew2 = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBoxSpeichern = New System.Windows.Forms.CheckBox
        Me.TextDatum = New System.Windows.Forms.TextBox
        Me.TextAufbauArt = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.TextFzg = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextKunde = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LabelDatum = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrTxtIconsGG = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrTxtIconsHA = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ErrTxtIconsVA = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TextAufbauLaenge = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextAufbauWB = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextAufbauGew = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.TextBeschreibungGew1 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextFahrerGewicht = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TextLeerGG = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextZulGG = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextLeerHA = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextZulHA = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextZulVA = New System.Windows.Forms.TextBox
        Me.LabelHA = New System.Windows.Forms.Label
        Me.Label127 = New System.Windows.Forms.Label
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label123 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label122 = New System.Windows.Forms.Label
        Me.Label80 = New System.Windows.Forms.Label
        Me.Label121 = New System.Windows.Forms.Label
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label107 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label128 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label129 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.LabelProzHA = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label119 = New System.Windows.Forms.Label
        Me.LabelProzVA = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label130 = New System.Windows.Forms.Label
        Me.Label131 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label132 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label118 = New System.Windows.Forms.Label
        Me.Label124 = New System.Windows.Forms.Label
        Me.Label125 = New System.Windows.Forms.Label
        Me.LabelVA = New System.Windows.Forms.Label
        Me.Label126 = New System.Windows.Forms.Label
        Me.Label109 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.Label110 = New System.Windows.Forms.Label
        Me.Label90 = New System.Windows.Forms.Label
        Me.Label111 = New System.Windows.Forms.Label
        Me.Label89 = New System.Windows.Forms.Label
        Me.Label112 = New System.Windows.Forms.Label
        Me.Label88 = New System.Windows.Forms.Label
        Me.Label113 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.Label114 = New System.Windows.Forms.Label
        Me.Label86 = New System.Windows.Forms.Label
        Me.Label115 = New System.Windows.Forms.Label
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label116 = New System.Windows.Forms.Label
        Me.Label94 = New System.Windows.Forms.Label
        Me.Label117 = New System.Windows.Forms.Label
        Me.Label93 = New System.Windows.Forms.Label
        Me.LabelGG = New System.Windows.Forms.Label
        Me.Label92 = New System.Windows.Forms.Label
        Me.Label91 = New System.Windows.Forms.Label
        Me.Label120 = New System.Windows.Forms.Label
        Me.Label100 = New System.Windows.Forms.Label
        Me.Label99 = New System.Windows.Forms.Label
        Me.Label98 = New System.Windows.Forms.Label
        Me.Label97 = New System.Windows.Forms.Label
        Me.Label96 = New System.Windows.Forms.Label
        Me.Label105 = New System.Windows.Forms.Label
        Me.Label104 = New System.Windows.Forms.Label
        Me.Label103 = New System.Windows.Forms.Label
        Me.Label102 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label101 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label106 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label108 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label61 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(7, 307)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(69, 13)
        Me.Label31.TabIndex = 38
        Me.Label31.Text = "Sattelvormaß"
        '
        'TextCheckedBerechnung
        '
        Me.TextCheckedBerechnung.Location = New System.Drawing.Point(719, 38)
        Me.TextCheckedBerechnung.Name = "TextCheckedBerechnung"
        Me.TextCheckedBerechnung.Size = New System.Drawing.Size(76, 20)
        Me.TextCheckedBerechnung.TabIndex = 150
        Me.TextCheckedBerechnung.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(687, 334)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 13)
        Me.Label7.TabIndex = 143
        Me.Label7.Text = "HA"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(415, 334)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 13)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "VA"
        '
        'ButtonStartCalc
        '
        Me.ButtonStartCalc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonStartCalc.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.ButtonStartCalc.Location = New System.Drawing.Point(280, 357)
        Me.ButtonStartCalc.Name = "ButtonStartCalc"
        Me.ButtonStartCalc.Size = New System.Drawing.Size(97, 35)
        Me.ButtonStartCalc.TabIndex = 26
        Me.ButtonStartCalc.Text = "BERECHNEN"
        Me.ButtonStartCalc.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(247, 140)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(23, 13)
        Me.Label48.TabIndex = 56
        Me.Label48.Text = "mm"
        '
        'LabelZeichnungWB
        '
        Me.LabelZeichnungWB.AutoEllipsis = True
        Me.LabelZeichnungWB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelZeichnungWB.Location = New System.Drawing.Point(488, 372)
        Me.LabelZeichnungWB.Name = "LabelZeichnungWB"
        Me.LabelZeichnungWB.Size = New System.Drawing.Size(150, 13)
        Me.LabelZeichnungWB.TabIndex = 83
        Me.LabelZeichnungWB.Text = "WB"
        Me.LabelZeichnungWB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelZeichnungX2
        '
        Me.LabelZeichnungX2.AutoEllipsis = True
        Me.LabelZeichnungX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelZeichnungX2.Location = New System.Drawing.Point(640, 351)
        Me.LabelZeichnungX2.Name = "LabelZeichnungX2"
        Me.LabelZeichnungX2.Size = New System.Drawing.Size(56, 13)
        Me.LabelZeichnungX2.TabIndex = 81
        Me.LabelZeichnungX2.Text = "X2"
        Me.LabelZeichnungX2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelZeichnungX2.UseCompatibleTextRendering = True
        '
        'LabelZeichnungX1
        '
        Me.LabelZeichnungX1.AutoEllipsis = True
        Me.LabelZeichnungX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelZeichnungX1.Location = New System.Drawing.Point(484, 351)
        Me.LabelZeichnungX1.Name = "LabelZeichnungX1"
        Me.LabelZeichnungX1.Size = New System.Drawing.Size(100, 13)
        Me.LabelZeichnungX1.TabIndex = 80
        Me.LabelZeichnungX1.Text = "X1"
        Me.LabelZeichnungX1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelZeichnungLaenge
        '
        Me.LabelZeichnungLaenge.AutoEllipsis = True
        Me.LabelZeichnungLaenge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelZeichnungLaenge.Location = New System.Drawing.Point(657, 234)
        Me.LabelZeichnungLaenge.Name = "LabelZeichnungLaenge"
        Me.LabelZeichnungLaenge.Size = New System.Drawing.Size(150, 13)
        Me.LabelZeichnungLaenge.TabIndex = 78
        Me.LabelZeichnungLaenge.Text = "SV"
        Me.LabelZeichnungLaenge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextLeerVA
        '
        Me.TextLeerVA.Location = New System.Drawing.Point(148, 42)
        Me.TextLeerVA.Name = "TextLeerVA"
        Me.TextLeerVA.Size = New System.Drawing.Size(46, 20)
        Me.TextLeerVA.TabIndex = 7
        Me.TextLeerVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(7, 45)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(144, 13)
        Me.Label67.TabIndex = 72
        Me.Label67.Text = "Fahrgestell leer Vorderachse:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(7, 20)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(134, 13)
        Me.Label66.TabIndex = 71
        Me.Label66.Text = "Zul. Achslast Vorderachse:"
        '
        'TextBeschreibung3
        '
        Me.TextBeschreibung3.Location = New System.Drawing.Point(10, 212)
        Me.TextBeschreibung3.Name = "TextBeschreibung3"
        Me.TextBeschreibung3.Size = New System.Drawing.Size(102, 20)
        Me.TextBeschreibung3.TabIndex = 19
        Me.TextBeschreibung3.Text = "Sonstiges 3"
        '
        'TextBeschreibung2
        '
        Me.TextBeschreibung2.Location = New System.Drawing.Point(10, 187)
        Me.TextBeschreibung2.Name = "TextBeschreibung2"
        Me.TextBeschreibung2.Size = New System.Drawing.Size(102, 20)
        Me.TextBeschreibung2.TabIndex = 16
        Me.TextBeschreibung2.Text = "Sonstiges 2"
        '
        'TextBeschreibung1
        '
        Me.TextBeschreibung1.Location = New System.Drawing.Point(10, 162)
        Me.TextBeschreibung1.Name = "TextBeschreibung1"
        Me.TextBeschreibung1.Size = New System.Drawing.Size(102, 20)
        Me.TextBeschreibung1.TabIndex = 13
        Me.TextBeschreibung1.Text = "Sonstiges 1"
        '
        'TextFahrerBeschreibung
        '
        Me.TextFahrerBeschreibung.Location = New System.Drawing.Point(10, 137)
        Me.TextFahrerBeschreibung.Name = "TextFahrerBeschreibung"
        Me.TextFahrerBeschreibung.Size = New System.Drawing.Size(102, 20)
        Me.TextFahrerBeschreibung.TabIndex = 10
        Me.TextFahrerBeschreibung.Text = "Fahrer"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(247, 215)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(23, 13)
        Me.Label42.TabIndex = 65
        Me.Label42.Text = "mm"
        '
        'TextBeschreibung3X1
        '
        Me.TextBeschreibung3X1.Location = New System.Drawing.Point(206, 212)
        Me.TextBeschreibung3X1.Name = "TextBeschreibung3X1"
        Me.TextBeschreibung3X1.Size = New System.Drawing.Size(41, 20)
        Me.TextBeschreibung3X1.TabIndex = 21
        Me.TextBeschreibung3X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(184, 215)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(23, 13)
        Me.Label43.TabIndex = 63
        Me.Label43.Text = "X1:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(247, 190)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(23, 13)
        Me.Label44.TabIndex = 62
        Me.Label44.Text = "mm"
        '
        'TextBeschreibung2X1
        '
        Me.TextBeschreibung2X1.Location = New System.Drawing.Point(206, 187)
        Me.TextBeschreibung2X1.Name = "TextBeschreibung2X1"
        Me.TextBeschreibung2X1.Size = New System.Drawing.Size(41, 20)
        Me.TextBeschreibung2X1.TabIndex = 18
        Me.TextBeschreibung2X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(184, 190)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(23, 13)
        Me.Label45.TabIndex = 60
        Me.Label45.Text = "X1:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(247, 165)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(23, 13)
        Me.Label46.TabIndex = 59
        Me.Label46.Text = "mm"
        '
        'TextBeschreibung1X1
        '
        Me.TextBeschreibung1X1.Location = New System.Drawing.Point(206, 162)
        Me.TextBeschreibung1X1.Name = "TextBeschreibung1X1"
        Me.TextBeschreibung1X1.Size = New System.Drawing.Size(41, 20)
        Me.TextBeschreibung1X1.TabIndex = 15
        Me.TextBeschreibung1X1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(184, 165)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(23, 13)
        Me.Label47.TabIndex = 57
        Me.Label47.Text = "X1:"
        '
        'TextFahrerX1
        '
        Me.TextFahrerX1.Location = New System.Drawing.Point(206, 137)
        Me.TextFahrerX1.Name = "TextFahrerX1"
        Me.TextFahrerX1.Size = New System.Drawing.Size(41, 20)
        Me.TextFahrerX1.TabIndex = 12
        Me.TextFahrerX1.Text = "0"
        Me.TextFahrerX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(184, 140)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(23, 13)
        Me.Label49.TabIndex = 54
        Me.Label49.Text = "X1:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label39.Location = New System.Drawing.Point(7, 258)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(19, 13)
        Me.Label39.TabIndex = 52
        Me.Label39.Text = "__"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label40.Location = New System.Drawing.Point(27, 263)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(34, 13)
        Me.Label40.TabIndex = 53
        Me.Label40.Text = "Sattel"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label38.Location = New System.Drawing.Point(7, 109)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(19, 13)
        Me.Label38.TabIndex = 50
        Me.Label38.Text = "__"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label41.Location = New System.Drawing.Point(63, 258)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(235, 13)
        Me.Label41.TabIndex = 51
        Me.Label41.Text = "______________________________________"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label37.Location = New System.Drawing.Point(27, 116)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(109, 13)
        Me.Label37.TabIndex = 50
        Me.Label37.Text = "Zusätzliche Gewichte"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label36.Location = New System.Drawing.Point(137, 109)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(157, 13)
        Me.Label36.TabIndex = 49
        Me.Label36.Text = "_________________________"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(159, 215)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(19, 13)
        Me.Label34.TabIndex = 48
        Me.Label34.Text = "kg"
        '
        'TextBeschreibungGew3
        '
        Me.TextBeschreibungGew3.Location = New System.Drawing.Point(118, 212)
        Me.TextBeschreibungGew3.Name = "TextBeschreibungGew3"
        Me.TextBeschreibungGew3.Size = New System.Drawing.Size(41, 20)
        Me.TextBeschreibungGew3.TabIndex = 20
        Me.TextBeschreibungGew3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(159, 190)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(19, 13)
        Me.Label32.TabIndex = 45
        Me.Label32.Text = "kg"
        '
        'TextBeschreibungGew2
        '
        Me.TextBeschreibungGew2.Location = New System.Drawing.Point(118, 187)
        Me.TextBeschreibungGew2.Name = "TextBeschreibungGew2"
        Me.TextBeschreibungGew2.Size = New System.Drawing.Size(41, 20)
        Me.TextBeschreibungGew2.TabIndex = 17
        Me.TextBeschreibungGew2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(320, 71)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(620, 326)
        Me.PictureBox1.TabIndex = 42
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(715, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "2 Achs Sattelzugmaschine"
        '
        'CheckBoxSpeichern
        '
        Me.CheckBoxSpeichern.AutoSize = True
        Me.CheckBoxSpeichern.Location = New System.Drawing.Point(714, 22)
        Me.CheckBoxSpeichern.Name = "CheckBoxSpeichern"
        Me.CheckBoxSpeichern.Size = New System.Drawing.Size(81, 17)
        Me.CheckBoxSpeichern.TabIndex = 5
        Me.CheckBoxSpeichern.Text = "CheckBox1"
        Me.CheckBoxSpeichern.UseVisualStyleBackColor = True
        Me.CheckBoxSpeichern.Visible = False
        '
        'TextDatum
        '
        Me.TextDatum.Location = New System.Drawing.Point(610, 21)
        Me.TextDatum.Name = "TextDatum"
        Me.TextDatum.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextDatum.Size = New System.Drawing.Size(63, 20)
        Me.TextDatum.TabIndex = 0
        Me.TextDatum.TabStop = False
        '
        'TextAufbauArt
        '
        Me.TextAufbauArt.Location = New System.Drawing.Point(610, 47)
        Me.TextAufbauArt.Name = "TextAufbauArt"
        Me.TextAufbauArt.Size = New System.Drawing.Size(355, 20)
        Me.TextAufbauArt.TabIndex = 3
        Me.TextAufbauArt.Text = "Sattelzugmaschine"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TextAufbauArt)
        Me.GroupBox1.Controls.Add(Me.Label60)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CheckBoxSpeichern)
        Me.GroupBox1.Controls.Add(Me.TextDatum)
        Me.GroupBox1.Controls.Add(Me.TextFzg)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextKunde)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.LabelDatum)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(977, 80)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Projekt"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(555, 50)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(56, 13)
        Me.Label60.TabIndex = 0
        Me.Label60.Text = "Aufbauart:"
        '
        'TextFzg
        '
        Me.TextFzg.Location = New System.Drawing.Point(77, 47)
        Me.TextFzg.Name = "TextFzg"
        Me.TextFzg.Size = New System.Drawing.Size(440, 20)
        Me.TextFzg.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Fahrzeugtyp:"
        '
        'TextKunde
        '
        Me.TextKunde.Location = New System.Drawing.Point(77, 21)
        Me.TextKunde.Name = "TextKunde"
        Me.TextKunde.Size = New System.Drawing.Size(440, 20)
        Me.TextKunde.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Kunde:"
        '
        'LabelDatum
        '
        Me.LabelDatum.AutoSize = True
        Me.LabelDatum.Location = New System.Drawing.Point(555, 24)
        Me.LabelDatum.Name = "LabelDatum"
        Me.LabelDatum.Size = New System.Drawing.Size(41, 13)
        Me.LabelDatum.TabIndex = 0
        Me.LabelDatum.Text = "Datum:"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 11000
        Me.ToolTip1.BackColor = System.Drawing.Color.PowderBlue
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(73, 307)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(35, 13)
        Me.Label29.TabIndex = 41
        Me.Label29.Text = "(SV):"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(247, 307)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(23, 13)
        Me.Label30.TabIndex = 40
        Me.Label30.Text = "mm"
        '
        'TextAufbauLaenge
        '
        Me.TextAufbauLaenge.Location = New System.Drawing.Point(201, 304)
        Me.TextAufbauLaenge.Name = "TextAufbauLaenge"
        Me.TextAufbauLaenge.Size = New System.Drawing.Size(46, 20)
        Me.TextAufbauLaenge.TabIndex = 25
        Me.TextAufbauLaenge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(57, 70)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 13)
        Me.Label26.TabIndex = 37
        Me.Label26.Text = "(WB):"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(194, 70)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(23, 13)
        Me.Label27.TabIndex = 36
        Me.Label27.Text = "mm"
        '
        'TextAufbauWB
        '
        Me.TextAufbauWB.Location = New System.Drawing.Point(148, 67)
        Me.TextAufbauWB.Name = "TextAufbauWB"
        Me.TextAufbauWB.Size = New System.Drawing.Size(46, 20)
        Me.TextAufbauWB.TabIndex = 9
        Me.TextAufbauWB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(7, 70)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 13)
        Me.Label28.TabIndex = 34
        Me.Label28.Text = "Radstand"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(161, 279)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(33, 21)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "Auto"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(247, 282)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(19, 13)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "kg"
        '
        'TextAufbauGew
        '
        Me.TextAufbauGew.Location = New System.Drawing.Point(201, 279)
        Me.TextAufbauGew.Name = "TextAufbauGew"
        Me.TextAufbauGew.Size = New System.Drawing.Size(46, 20)
        Me.TextAufbauGew.TabIndex = 23
        Me.TextAufbauGew.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(7, 282)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(53, 13)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "Sattellast:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(159, 165)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(19, 13)
        Me.Label18.TabIndex = 24
        Me.Label18.Text = "kg"
        '
        'TextBeschreibungGew1
        '
        Me.TextBeschreibungGew1.Location = New System.Drawing.Point(118, 162)
        Me.TextBeschreibungGew1.Name = "TextBeschreibungGew1"
        Me.TextBeschreibungGew1.Size = New System.Drawing.Size(41, 20)
        Me.TextBeschreibungGew1.TabIndex = 14
        Me.TextBeschreibungGew1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(159, 140)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(19, 13)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "kg"
        '
        'TextFahrerGewicht
        '
        Me.TextFahrerGewicht.Location = New System.Drawing.Point(118, 137)
        Me.TextFahrerGewicht.Name = "TextFahrerGewicht"
        Me.TextFahrerGewicht.Size = New System.Drawing.Size(41, 20)
        Me.TextFahrerGewicht.TabIndex = 11
        Me.TextFahrerGewicht.Text = "75"
        Me.TextFahrerGewicht.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(655, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(19, 13)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "kg"
        '
        'TextLeerGG
        '
        Me.TextLeerGG.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TextLeerGG.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextLeerGG.Location = New System.Drawing.Point(609, 45)
        Me.TextLeerGG.Name = "TextLeerGG"
        Me.TextLeerGG.ReadOnly = True
        Me.TextLeerGG.Size = New System.Drawing.Size(45, 13)
        Me.TextLeerGG.TabIndex = 0
        Me.TextLeerGG.TabStop = False
        Me.TextLeerGG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(490, 45)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(122, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Fahrgestell Leergewicht:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(655, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(19, 13)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "kg"
        '
        'TextZulGG
        '
        Me.TextZulGG.Location = New System.Drawing.Point(609, 17)
        Me.TextZulGG.Name = "TextZulGG"
        Me.TextZulGG.Size = New System.Drawing.Size(46, 20)
        Me.TextZulGG.TabIndex = 6
        Me.TextZulGG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(490, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(104, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Zul. Gesamtgewicht:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(434, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "kg"
        '
        'TextLeerHA
        '
        Me.TextLeerHA.Location = New System.Drawing.Point(388, 42)
        Me.TextLeerHA.Name = "TextLeerHA"
        Me.TextLeerHA.Size = New System.Drawing.Size(46, 20)
        Me.TextLeerHA.TabIndex = 8
        Me.TextLeerHA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(247, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(141, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Fahrgestell leer Hinterachse:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(434, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "kg"
        '
        'TextZulHA
        '
        Me.TextZulHA.Location = New System.Drawing.Point(388, 17)
        Me.TextZulHA.Name = "TextZulHA"
        Me.TextZulHA.Size = New System.Drawing.Size(46, 20)
        Me.TextZulHA.TabIndex = 5
        Me.TextZulHA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(247, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(131, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Zul. Achslast Hinterachse:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(194, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "kg"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(194, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "kg"
        '
        'TextZulVA
        '
        Me.TextZulVA.Location = New System.Drawing.Point(148, 17)
        Me.TextZulVA.Name = "TextZulVA"
        Me.TextZulVA.Size = New System.Drawing.Size(46, 20)
        Me.TextZulVA.TabIndex = 4
        Me.TextZulVA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelHA
        '
        Me.LabelHA.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelHA.Location = New System.Drawing.Point(743, 130)
        Me.LabelHA.Name = "LabelHA"
        Me.LabelHA.Size = New System.Drawing.Size(49, 13)
        Me.LabelHA.TabIndex = 75
        Me.LabelHA.Text = "_____"
        Me.LabelHA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(176, 49)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(16, 13)
        Me.Label127.TabIndex = 178
        Me.Label127.Text = "   "
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(523, 130)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(19, 13)
        Me.Label69.TabIndex = 104
        Me.Label69.Text = "    "
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(742, 16)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(64, 13)
        Me.Label123.TabIndex = 177
        Me.Label123.Text = "Hinterachse"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(870, 130)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(19, 13)
        Me.Label68.TabIndex = 106
        Me.Label68.Text = "    "
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Location = New System.Drawing.Point(391, 16)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(67, 13)
        Me.Label122.TabIndex = 176
        Me.Label122.Text = "Vorderachse"
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.White
        Me.Label80.Location = New System.Drawing.Point(7, 34)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(81, 13)
        Me.Label80.TabIndex = 108
        Me.Label80.Text = "Fahrgestell leer:"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(120, 16)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(43, 13)
        Me.Label121.TabIndex = 175
        Me.Label121.Text = "Gesamt"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.White
        Me.Label79.Location = New System.Drawing.Point(440, 34)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(19, 13)
        Me.Label79.TabIndex = 110
        Me.Label79.Text = "kg"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(103, 148)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(49, 13)
        Me.Label50.TabIndex = 174
        Me.Label50.Text = "   "
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.White
        Me.Label78.Location = New System.Drawing.Point(395, 34)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(49, 13)
        Me.Label78.TabIndex = 109
        Me.Label78.Text = "_____"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(217, 130)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(15, 13)
        Me.Label71.TabIndex = 159
        Me.Label71.Text = "%"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.White
        Me.Label75.Location = New System.Drawing.Point(788, 34)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(19, 13)
        Me.Label75.TabIndex = 112
        Me.Label75.Text = "kg"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(7, 130)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(34, 13)
        Me.Label72.TabIndex = 173
        Me.Label72.Text = "Total:"
        '
        'Label74
        '
        Me.Label74.BackColor = System.Drawing.Color.White
        Me.Label74.Location = New System.Drawing.Point(743, 34)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(49, 13)
        Me.Label74.TabIndex = 111
        Me.Label74.Text = "_____"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(103, 109)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(49, 13)
        Me.Label73.TabIndex = 171
        Me.Label73.Text = "_____"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label85
        '
        Me.Label85.AutoEllipsis = True
        Me.Label85.Location = New System.Drawing.Point(7, 49)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(100, 13)
        Me.Label85.TabIndex = 113
        Me.Label85.Text = "Fahrer:"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(148, 109)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(19, 13)
        Me.Label76.TabIndex = 172
        Me.Label76.Text = "kg"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(440, 49)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(19, 13)
        Me.Label84.TabIndex = 115
        Me.Label84.Text = "kg"
        '
        'Label77
        '
        Me.Label77.BackColor = System.Drawing.Color.White
        Me.Label77.Location = New System.Drawing.Point(103, 94)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(49, 13)
        Me.Label77.TabIndex = 169
        Me.Label77.Text = "_____"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(395, 49)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(49, 13)
        Me.Label83.TabIndex = 114
        Me.Label83.Text = "_____"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.BackColor = System.Drawing.Color.White
        Me.Label107.Location = New System.Drawing.Point(148, 94)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(19, 13)
        Me.Label107.TabIndex = 170
        Me.Label107.Text = "kg"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(788, 49)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(19, 13)
        Me.Label82.TabIndex = 117
        Me.Label82.Text = "kg"
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(103, 148)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(49, 13)
        Me.Label64.TabIndex = 189
        Me.Label64.Text = "   "
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(148, 148)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(19, 13)
        Me.Label65.TabIndex = 188
        Me.Label65.Text = "    "
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(260, 109)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(16, 13)
        Me.Label128.TabIndex = 187
        Me.Label128.Text = "   "
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(7, 16)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(55, 13)
        Me.Label59.TabIndex = 151
        Me.Label59.Text = "Gewichte:"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.BackColor = System.Drawing.Color.White
        Me.Label129.Location = New System.Drawing.Point(260, 94)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(16, 13)
        Me.Label129.TabIndex = 186
        Me.Label129.Text = "   "
        Me.Label129.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(440, 148)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(19, 13)
        Me.Label35.TabIndex = 146
        Me.Label35.Text = "    "
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LabelProzHA
        '
        Me.LabelProzHA.Location = New System.Drawing.Point(821, 130)
        Me.LabelProzHA.Name = "LabelProzHA"
        Me.LabelProzHA.Size = New System.Drawing.Size(39, 13)
        Me.LabelProzHA.TabIndex = 84
        Me.LabelProzHA.Text = "____"
        Me.LabelProzHA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.InitialImage = Nothing
        Me.PictureBox2.Location = New System.Drawing.Point(845, 32)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(40, 30)
        Me.PictureBox2.TabIndex = 153
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'Label119
        '
        Me.Label119.Location = New System.Drawing.Point(181, 130)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(39, 13)
        Me.Label119.TabIndex = 158
        Me.Label119.Text = "____"
        Me.Label119.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelProzVA
        '
        Me.LabelProzVA.Location = New System.Drawing.Point(473, 130)
        Me.LabelProzVA.Name = "LabelProzVA"
        Me.LabelProzVA.Size = New System.Drawing.Size(39, 13)
        Me.LabelProzVA.TabIndex = 83
        Me.LabelProzVA.Text = "____"
        Me.LabelProzVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(997, 645)
        Me.Panel1.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.LabelProzHA)
        Me.GroupBox3.Controls.Add(Me.Label119)
        Me.GroupBox3.Controls.Add(Me.LabelProzVA)
        Me.GroupBox3.Controls.Add(Me.Label64)
        Me.GroupBox3.Controls.Add(Me.Label65)
        Me.GroupBox3.Controls.Add(Me.Label128)
        Me.GroupBox3.Controls.Add(Me.Label59)
        Me.GroupBox3.Controls.Add(Me.Label129)
        Me.GroupBox3.Controls.Add(Me.Label130)
        Me.GroupBox3.Controls.Add(Me.Label131)
        Me.GroupBox3.Controls.Add(Me.Label51)
        Me.GroupBox3.Controls.Add(Me.Label132)
        Me.GroupBox3.Controls.Add(Me.Label52)
        Me.GroupBox3.Controls.Add(Me.Label118)
        Me.GroupBox3.Controls.Add(Me.Label124)
        Me.GroupBox3.Controls.Add(Me.Label125)
        Me.GroupBox3.Controls.Add(Me.LabelVA)
        Me.GroupBox3.Controls.Add(Me.Label126)
        Me.GroupBox3.Controls.Add(Me.LabelHA)
        Me.GroupBox3.Controls.Add(Me.Label127)
        Me.GroupBox3.Controls.Add(Me.Label69)
        Me.GroupBox3.Controls.Add(Me.Label123)
        Me.GroupBox3.Controls.Add(Me.Label68)
        Me.GroupBox3.Controls.Add(Me.Label122)
        Me.GroupBox3.Controls.Add(Me.Label80)
        Me.GroupBox3.Controls.Add(Me.Label121)
        Me.GroupBox3.Controls.Add(Me.Label79)
        Me.GroupBox3.Controls.Add(Me.Label50)
        Me.GroupBox3.Controls.Add(Me.Label78)
        Me.GroupBox3.Controls.Add(Me.Label71)
        Me.GroupBox3.Controls.Add(Me.Label75)
        Me.GroupBox3.Controls.Add(Me.Label72)
        Me.GroupBox3.Controls.Add(Me.Label74)
        Me.GroupBox3.Controls.Add(Me.Label73)
        Me.GroupBox3.Controls.Add(Me.Label85)
        Me.GroupBox3.Controls.Add(Me.Label76)
        Me.GroupBox3.Controls.Add(Me.Label84)
        Me.GroupBox3.Controls.Add(Me.Label77)
        Me.GroupBox3.Controls.Add(Me.Label83)
        Me.GroupBox3.Controls.Add(Me.Label107)
        Me.GroupBox3.Controls.Add(Me.Label82)
        Me.GroupBox3.Controls.Add(Me.Label109)
        Me.GroupBox3.Controls.Add(Me.Label81)
        Me.GroupBox3.Controls.Add(Me.Label110)
        Me.GroupBox3.Controls.Add(Me.Label90)
        Me.GroupBox3.Controls.Add(Me.Label111)
        Me.GroupBox3.Controls.Add(Me.Label89)
        Me.GroupBox3.Controls.Add(Me.Label112)
        Me.GroupBox3.Controls.Add(Me.Label88)
        Me.GroupBox3.Controls.Add(Me.Label113)
        Me.GroupBox3.Controls.Add(Me.Label87)
        Me.GroupBox3.Controls.Add(Me.Label114)
        Me.GroupBox3.Controls.Add(Me.Label86)
        Me.GroupBox3.Controls.Add(Me.Label115)
        Me.GroupBox3.Controls.Add(Me.Label95)
        Me.GroupBox3.Controls.Add(Me.Label116)
        Me.GroupBox3.Controls.Add(Me.Label94)
        Me.GroupBox3.Controls.Add(Me.Label117)
        Me.GroupBox3.Controls.Add(Me.Label93)
        Me.GroupBox3.Controls.Add(Me.LabelGG)
        Me.GroupBox3.Controls.Add(Me.Label92)
        Me.GroupBox3.Controls.Add(Me.Label91)
        Me.GroupBox3.Controls.Add(Me.Label120)
        Me.GroupBox3.Controls.Add(Me.Label100)
        Me.GroupBox3.Controls.Add(Me.Label99)
        Me.GroupBox3.Controls.Add(Me.Label98)
        Me.GroupBox3.Controls.Add(Me.Label97)
        Me.GroupBox3.Controls.Add(Me.Label96)
        Me.GroupBox3.Controls.Add(Me.Label105)
        Me.GroupBox3.Controls.Add(Me.Label104)
        Me.GroupBox3.Controls.Add(Me.Label103)
        Me.GroupBox3.Controls.Add(Me.Label102)
        Me.GroupBox3.Controls.Add(Me.Label58)
        Me.GroupBox3.Controls.Add(Me.Label101)
        Me.GroupBox3.Controls.Add(Me.Label57)
        Me.GroupBox3.Controls.Add(Me.Label53)
        Me.GroupBox3.Controls.Add(Me.Label56)
        Me.GroupBox3.Controls.Add(Me.Label55)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label106)
        Me.GroupBox3.Controls.Add(Me.Label62)
        Me.GroupBox3.Controls.Add(Me.Label70)
        Me.GroupBox3.Controls.Add(Me.Label108)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 490)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(977, 165)
        Me.GroupBox3.TabIndex = 188
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Ergebnis"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(260, 79)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(16, 13)
        Me.Label130.TabIndex = 185
        Me.Label130.Text = "   "
        Me.Label130.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.BackColor = System.Drawing.Color.White
        Me.Label131.Location = New System.Drawing.Point(260, 64)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(16, 13)
        Me.Label131.TabIndex = 184
        Me.Label131.Text = "   "
        Me.Label131.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(440, 130)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(19, 13)
        Me.Label51.TabIndex = 77
        Me.Label51.Text = "kg"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Location = New System.Drawing.Point(260, 49)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(16, 13)
        Me.Label132.TabIndex = 183
        Me.Label132.Text = "   "
        Me.Label132.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(788, 130)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(19, 13)
        Me.Label52.TabIndex = 78
        Me.Label52.Text = "kg"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(176, 109)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(16, 13)
        Me.Label118.TabIndex = 182
        Me.Label118.Text = "   "
        Me.Label118.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.BackColor = System.Drawing.Color.White
        Me.Label124.Location = New System.Drawing.Point(176, 94)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(16, 13)
        Me.Label124.TabIndex = 181
        Me.Label124.Text = "   "
        Me.Label124.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.Location = New System.Drawing.Point(176, 79)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(16, 13)
        Me.Label125.TabIndex = 180
        Me.Label125.Text = "   "
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelVA
        '
        Me.LabelVA.Location = New System.Drawing.Point(395, 130)
        Me.LabelVA.Name = "LabelVA"
        Me.LabelVA.Size = New System.Drawing.Size(49, 13)
        Me.LabelVA.TabIndex = 74
        Me.LabelVA.Text = "_____"
        Me.LabelVA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.BackColor = System.Drawing.Color.White
        Me.Label126.Location = New System.Drawing.Point(176, 64)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(16, 13)
        Me.Label126.TabIndex = 179
        Me.Label126.Text = "   "
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label109
        '
        Me.Label109.Location = New System.Drawing.Point(103, 79)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(49, 13)
        Me.Label109.TabIndex = 167
        Me.Label109.Text = "_____"
        Me.Label109.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(743, 49)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(49, 13)
        Me.Label81.TabIndex = 116
        Me.Label81.Text = "_____"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(148, 79)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(19, 13)
        Me.Label110.TabIndex = 168
        Me.Label110.Text = "kg"
        '
        'Label90
        '
        Me.Label90.AutoEllipsis = True
        Me.Label90.BackColor = System.Drawing.Color.White
        Me.Label90.Location = New System.Drawing.Point(7, 64)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(100, 13)
        Me.Label90.TabIndex = 118
        Me.Label90.Text = "Sonstiges 1:"
        '
        'Label111
        '
        Me.Label111.BackColor = System.Drawing.Color.White
        Me.Label111.Location = New System.Drawing.Point(103, 64)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(49, 13)
        Me.Label111.TabIndex = 165
        Me.Label111.Text = "_____"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.White
        Me.Label89.Location = New System.Drawing.Point(440, 64)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(19, 13)
        Me.Label89.TabIndex = 120
        Me.Label89.Text = "kg"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.BackColor = System.Drawing.Color.White
        Me.Label112.Location = New System.Drawing.Point(148, 64)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(19, 13)
        Me.Label112.TabIndex = 166
        Me.Label112.Text = "kg"
        '
        'Label88
        '
        Me.Label88.BackColor = System.Drawing.Color.White
        Me.Label88.Location = New System.Drawing.Point(395, 64)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(49, 13)
        Me.Label88.TabIndex = 119
        Me.Label88.Text = "_____"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label113
        '
        Me.Label113.Location = New System.Drawing.Point(103, 49)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(49, 13)
        Me.Label113.TabIndex = 163
        Me.Label113.Text = "_____"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.White
        Me.Label87.Location = New System.Drawing.Point(788, 64)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(19, 13)
        Me.Label87.TabIndex = 122
        Me.Label87.Text = "kg"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(148, 49)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(19, 13)
        Me.Label114.TabIndex = 164
        Me.Label114.Text = "kg"
        '
        'Label86
        '
        Me.Label86.BackColor = System.Drawing.Color.White
        Me.Label86.Location = New System.Drawing.Point(743, 64)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(49, 13)
        Me.Label86.TabIndex = 121
        Me.Label86.Text = "_____"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label115
        '
        Me.Label115.BackColor = System.Drawing.Color.White
        Me.Label115.Location = New System.Drawing.Point(103, 34)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(49, 13)
        Me.Label115.TabIndex = 161
        Me.Label115.Text = "_____"
        Me.Label115.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label95
        '
        Me.Label95.AutoEllipsis = True
        Me.Label95.Location = New System.Drawing.Point(7, 79)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(100, 13)
        Me.Label95.TabIndex = 123
        Me.Label95.Text = "Sonstiges 2:"
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.BackColor = System.Drawing.Color.White
        Me.Label116.Location = New System.Drawing.Point(148, 34)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(19, 13)
        Me.Label116.TabIndex = 162
        Me.Label116.Text = "kg"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(440, 79)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(19, 13)
        Me.Label94.TabIndex = 125
        Me.Label94.Text = "kg"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(231, 130)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(19, 13)
        Me.Label117.TabIndex = 160
        Me.Label117.Text = "    "
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(395, 79)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(49, 13)
        Me.Label93.TabIndex = 124
        Me.Label93.Text = "_____"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelGG
        '
        Me.LabelGG.Location = New System.Drawing.Point(103, 130)
        Me.LabelGG.Name = "LabelGG"
        Me.LabelGG.Size = New System.Drawing.Size(49, 13)
        Me.LabelGG.TabIndex = 156
        Me.LabelGG.Text = "_____"
        Me.LabelGG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(788, 79)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(19, 13)
        Me.Label92.TabIndex = 127
        Me.Label92.Text = "kg"
        '
        'Label91
        '
        Me.Label91.Location = New System.Drawing.Point(743, 79)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(49, 13)
        Me.Label91.TabIndex = 126
        Me.Label91.Text = "_____"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(148, 130)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(19, 13)
        Me.Label120.TabIndex = 157
        Me.Label120.Text = "kg"
        '
        'Label100
        '
        Me.Label100.AutoEllipsis = True
        Me.Label100.BackColor = System.Drawing.Color.White
        Me.Label100.Location = New System.Drawing.Point(7, 94)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(100, 13)
        Me.Label100.TabIndex = 128
        Me.Label100.Text = "Sonstiges 3:"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.BackColor = System.Drawing.Color.White
        Me.Label99.Location = New System.Drawing.Point(440, 94)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(19, 13)
        Me.Label99.TabIndex = 130
        Me.Label99.Text = "kg"
        '
        'Label98
        '
        Me.Label98.BackColor = System.Drawing.Color.White
        Me.Label98.Location = New System.Drawing.Point(395, 94)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(49, 13)
        Me.Label98.TabIndex = 129
        Me.Label98.Text = "_____"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.BackColor = System.Drawing.Color.White
        Me.Label97.Location = New System.Drawing.Point(788, 94)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(19, 13)
        Me.Label97.TabIndex = 132
        Me.Label97.Text = "kg"
        '
        'Label96
        '
        Me.Label96.BackColor = System.Drawing.Color.White
        Me.Label96.Location = New System.Drawing.Point(743, 94)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(49, 13)
        Me.Label96.TabIndex = 131
        Me.Label96.Text = "_____"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(7, 109)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(53, 13)
        Me.Label105.TabIndex = 133
        Me.Label105.Text = "Sattellast:"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Location = New System.Drawing.Point(440, 109)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(19, 13)
        Me.Label104.TabIndex = 135
        Me.Label104.Text = "kg"
        '
        'Label103
        '
        Me.Label103.Location = New System.Drawing.Point(395, 109)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(49, 13)
        Me.Label103.TabIndex = 134
        Me.Label103.Text = "_____"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(788, 109)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(19, 13)
        Me.Label102.TabIndex = 137
        Me.Label102.Text = "kg"
        '
        'Label58
        '
        Me.Label58.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label58.Location = New System.Drawing.Point(743, 148)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(49, 13)
        Me.Label58.TabIndex = 149
        Me.Label58.Text = "   "
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label101
        '
        Me.Label101.Location = New System.Drawing.Point(743, 109)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(49, 13)
        Me.Label101.TabIndex = 136
        Me.Label101.Text = "_____"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(395, 148)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(49, 13)
        Me.Label57.TabIndex = 148
        Me.Label57.Text = "   "
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(788, 148)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(19, 13)
        Me.Label53.TabIndex = 147
        Me.Label53.Text = "    "
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(510, 130)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(15, 13)
        Me.Label56.TabIndex = 86
        Me.Label56.Text = "%"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(858, 130)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(15, 13)
        Me.Label55.TabIndex = 87
        Me.Label55.Text = "%"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label19.Location = New System.Drawing.Point(7, 19)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(949, 13)
        Me.Label19.TabIndex = 144
        Me.Label19.Text = "_____________________________________________________________________________________________________________________________________________________________"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label106.Location = New System.Drawing.Point(7, 115)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(949, 13)
        Me.Label106.TabIndex = 138
        Me.Label106.Text = "_____________________________________________________________________________________________________________________________________________________________"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.White
        Me.Label62.Location = New System.Drawing.Point(9, 34)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(943, 14)
        Me.Label62.TabIndex = 190
        Me.Label62.Text = "Label62"
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.White
        Me.Label70.Location = New System.Drawing.Point(9, 64)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(943, 14)
        Me.Label70.TabIndex = 191
        Me.Label70.Text = "Label70"
        '
        'Label108
        '
        Me.Label108.BackColor = System.Drawing.Color.White
        Me.Label108.Location = New System.Drawing.Point(9, 94)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(943, 14)
        Me.Label108.TabIndex = 192
        Me.Label108.Text = "Label108"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.Label61)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.TextCheckedBerechnung)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ButtonStartCalc)
        Me.GroupBox2.Controls.Add(Me.Label48)
        Me.GroupBox2.Controls.Add(Me.LabelZeichnungWB)
        Me.GroupBox2.Controls.Add(Me.LabelZeichnungX2)
        Me.GroupBox2.Controls.Add(Me.LabelZeichnungX1)
        Me.GroupBox2.Controls.Add(Me.LabelZeichnungLaenge)
        Me.GroupBox2.Controls.Add(Me.TextLeerVA)
        Me.GroupBox2.Controls.Add(Me.Label67)
        Me.GroupBox2.Controls.Add(Me.Label66)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibung3)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibung2)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibung1)
        Me.GroupBox2.Controls.Add(Me.TextFahrerBeschreibung)
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibung3X1)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibung2X1)
        Me.GroupBox2.Controls.Add(Me.Label45)
        Me.GroupBox2.Controls.Add(Me.Label46)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibung1X1)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.TextFahrerX1)
        Me.GroupBox2.Controls.Add(Me.Label49)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibungGew3)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibungGew2)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.TextAufbauLaenge)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.TextAufbauWB)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.TextAufbauGew)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.TextBeschreibungGew1)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.TextFahrerGewicht)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TextLeerGG)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.TextZulGG)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TextLeerHA)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TextZulHA)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TextZulVA)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(977, 400)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Eingabe"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label33.Location = New System.Drawing.Point(614, 185)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(50, 13)
        Me.Label33.TabIndex = 155
        Me.Label33.Text = "Sattellast"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(801, 37)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(30, 20)
        Me.PictureBox3.TabIndex = 154
        Me.PictureBox3.TabStop = False
        Me.PictureBox3.Visible = False
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(455, 334)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(155, 12)
        Me.Label61.TabIndex = 152
        Me.Label61.Text = "Symbolabbildung - nicht maßstäblich"
        '
        'Control_2Achs_Sattel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Control_2Achs_Sattel"
        Me.Size = New System.Drawing.Size(997, 645)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private components As System.ComponentModel.IContainer
End Class
