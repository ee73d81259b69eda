<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductActivation
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Line3 As System.Windows.Forms.Label
	Public WithEvents _picProductAktivierung_0 As System.Windows.Forms.Panel
	Public WithEvents lblAllgemeinInfo2 As System.Windows.Forms.Label
	Public WithEvents lblAllgemeinTitel2 As System.Windows.Forms.Label
	Public WithEvents lblAllgemeinInfo1 As System.Windows.Forms.Label
	Public WithEvents lblAllgemeinTitel1 As System.Windows.Forms.Label
	Public WithEvents lblAssistentInfo As System.Windows.Forms.Label
	Public WithEvents lblAllgemeinTitel As System.Windows.Forms.Label
	Public WithEvents lblEmail As System.Windows.Forms.Label
	Public WithEvents lblUserInfo As System.Windows.Forms.Label
	Public WithEvents lblBspEmail As System.Windows.Forms.Label
	Public WithEvents lblBspFirma As System.Windows.Forms.Label
	Public WithEvents lblBspUserName As System.Windows.Forms.Label
	Public WithEvents lblFirma As System.Windows.Forms.Label
	Public WithEvents lblUserName As System.Windows.Forms.Label
	Public WithEvents lblGetUserDataTitel As System.Windows.Forms.Label
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdWeiter As System.Windows.Forms.Button
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents picProductAktivierung As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
	Public WithEvents cmdZurück As System.Windows.Forms.Button
	Public WithEvents _picProductAktivierung_2 As System.Windows.Forms.Panel
	Public WithEvents frameKontakt As System.Windows.Forms.GroupBox
	Public WithEvents lblEmailTitel As System.Windows.Forms.Label
	Public WithEvents lblWEBAdresse As System.Windows.Forms.Label
	Public WithEvents frameActivation As System.Windows.Forms.GroupBox
	Public WithEvents lblActivationInfo As System.Windows.Forms.Label
	Public WithEvents txtActivationKey As System.Windows.Forms.TextBox
	Public WithEvents txtProductCode As System.Windows.Forms.TextBox
	Public WithEvents lblProductID As System.Windows.Forms.Label
	Public WithEvents lblActivationKey As System.Windows.Forms.Label
	Public WithEvents lblActivationTitel As System.Windows.Forms.Label
	Public WithEvents lblReadyToRunTitel As System.Windows.Forms.Label
	Public WithEvents txtFirma As System.Windows.Forms.TextBox
	Public WithEvents txtUserName As System.Windows.Forms.TextBox
	Public WithEvents lblReadyToRunInfo As System.Windows.Forms.Label
	Public WithEvents _picProductAktivierung_3 As System.Windows.Forms.Panel
	Public WithEvents txtEmail As System.Windows.Forms.TextBox
	Public WithEvents _picProductAktivierung_1 As System.Windows.Forms.Panel
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblEmailAdresse As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Line3 = New System.Windows.Forms.Label
        Me._picProductAktivierung_0 = New System.Windows.Forms.Panel
        Me.lblAllgemeinInfo2 = New System.Windows.Forms.Label
        Me.lblAllgemeinTitel2 = New System.Windows.Forms.Label
        Me.lblAllgemeinInfo1 = New System.Windows.Forms.Label
        Me.lblAllgemeinTitel1 = New System.Windows.Forms.Label
        Me.lblAssistentInfo = New System.Windows.Forms.Label
        Me.lblAllgemeinTitel = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me.lblUserInfo = New System.Windows.Forms.Label
        Me.lblBspEmail = New System.Windows.Forms.Label
        Me.lblBspFirma = New System.Windows.Forms.Label
        Me.lblBspUserName = New System.Windows.Forms.Label
        Me.lblFirma = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lblGetUserDataTitel = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdWeiter = New System.Windows.Forms.Button
        Me.Line1 = New System.Windows.Forms.Label
        Me.picProductAktivierung = New Microsoft.VisualBasic.Compatibility.VB6.PanelArray(Me.components)
        Me._picProductAktivierung_2 = New System.Windows.Forms.Panel
        Me.frameKontakt = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEmailAdresse = New System.Windows.Forms.Label
        Me.lblEmailTitel = New System.Windows.Forms.Label
        Me.lblWEBAdresse = New System.Windows.Forms.Label
        Me.frameActivation = New System.Windows.Forms.GroupBox
        Me.lblActivationInfo = New System.Windows.Forms.Label
        Me.txtActivationKey = New System.Windows.Forms.TextBox
        Me.txtProductCode = New System.Windows.Forms.TextBox
        Me.lblProductID = New System.Windows.Forms.Label
        Me.lblActivationKey = New System.Windows.Forms.Label
        Me.lblActivationTitel = New System.Windows.Forms.Label
        Me._picProductAktivierung_3 = New System.Windows.Forms.Panel
        Me.lblReadyToRunInfo = New System.Windows.Forms.Label
        Me.lblReadyToRunTitel = New System.Windows.Forms.Label
        Me._picProductAktivierung_1 = New System.Windows.Forms.Panel
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.txtFirma = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Line2 = New System.Windows.Forms.Label
        Me.cmdZurück = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._picProductAktivierung_0.SuspendLayout()
        CType(Me.picProductAktivierung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._picProductAktivierung_2.SuspendLayout()
        Me.frameKontakt.SuspendLayout()
        Me.frameActivation.SuspendLayout()
        Me._picProductAktivierung_3.SuspendLayout()
        Me._picProductAktivierung_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line3.Location = New System.Drawing.Point(0, 84)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(455, 1)
        Me.Line3.TabIndex = 0
        '
        '_picProductAktivierung_0
        '
        Me._picProductAktivierung_0.BackColor = System.Drawing.SystemColors.Control
        Me._picProductAktivierung_0.Controls.Add(Me.Line3)
        Me._picProductAktivierung_0.Controls.Add(Me.lblAllgemeinInfo2)
        Me._picProductAktivierung_0.Controls.Add(Me.lblAllgemeinTitel2)
        Me._picProductAktivierung_0.Controls.Add(Me.lblAllgemeinInfo1)
        Me._picProductAktivierung_0.Controls.Add(Me.lblAllgemeinTitel1)
        Me._picProductAktivierung_0.Controls.Add(Me.lblAssistentInfo)
        Me._picProductAktivierung_0.Controls.Add(Me.lblAllgemeinTitel)
        Me._picProductAktivierung_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._picProductAktivierung_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picProductAktivierung.SetIndex(Me._picProductAktivierung_0, CType(0, Short))
        Me._picProductAktivierung_0.Location = New System.Drawing.Point(6, 5)
        Me._picProductAktivierung_0.Name = "_picProductAktivierung_0"
        Me._picProductAktivierung_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picProductAktivierung_0.Size = New System.Drawing.Size(456, 274)
        Me._picProductAktivierung_0.TabIndex = 17
        Me._picProductAktivierung_0.TabStop = True
        '
        'lblAllgemeinInfo2
        '
        Me.lblAllgemeinInfo2.BackColor = System.Drawing.SystemColors.Control
        Me.lblAllgemeinInfo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAllgemeinInfo2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAllgemeinInfo2.Location = New System.Drawing.Point(7, 210)
        Me.lblAllgemeinInfo2.Name = "lblAllgemeinInfo2"
        Me.lblAllgemeinInfo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAllgemeinInfo2.Size = New System.Drawing.Size(442, 64)
        Me.lblAllgemeinInfo2.TabIndex = 37
        Me.lblAllgemeinInfo2.Text = "Information2"
        '
        'lblAllgemeinTitel2
        '
        Me.lblAllgemeinTitel2.BackColor = System.Drawing.SystemColors.Control
        Me.lblAllgemeinTitel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAllgemeinTitel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllgemeinTitel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAllgemeinTitel2.Location = New System.Drawing.Point(7, 189)
        Me.lblAllgemeinTitel2.Name = "lblAllgemeinTitel2"
        Me.lblAllgemeinTitel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAllgemeinTitel2.Size = New System.Drawing.Size(442, 15)
        Me.lblAllgemeinTitel2.TabIndex = 36
        Me.lblAllgemeinTitel2.Text = "Warum ein Aktivierungsschlüssel und kein Freischaltcode?"
        '
        'lblAllgemeinInfo1
        '
        Me.lblAllgemeinInfo1.BackColor = System.Drawing.SystemColors.Control
        Me.lblAllgemeinInfo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAllgemeinInfo1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAllgemeinInfo1.Location = New System.Drawing.Point(7, 126)
        Me.lblAllgemeinInfo1.Name = "lblAllgemeinInfo1"
        Me.lblAllgemeinInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAllgemeinInfo1.Size = New System.Drawing.Size(442, 57)
        Me.lblAllgemeinInfo1.TabIndex = 35
        Me.lblAllgemeinInfo1.Text = "Information1"
        '
        'lblAllgemeinTitel1
        '
        Me.lblAllgemeinTitel1.BackColor = System.Drawing.SystemColors.Control
        Me.lblAllgemeinTitel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAllgemeinTitel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllgemeinTitel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAllgemeinTitel1.Location = New System.Drawing.Point(7, 105)
        Me.lblAllgemeinTitel1.Name = "lblAllgemeinTitel1"
        Me.lblAllgemeinTitel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAllgemeinTitel1.Size = New System.Drawing.Size(442, 15)
        Me.lblAllgemeinTitel1.TabIndex = 34
        Me.lblAllgemeinTitel1.Text = "Warum wird für diese Software eine Produktaktivierung benötigt?"
        '
        'lblAssistentInfo
        '
        Me.lblAssistentInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblAssistentInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAssistentInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAssistentInfo.Location = New System.Drawing.Point(7, 63)
        Me.lblAssistentInfo.Name = "lblAssistentInfo"
        Me.lblAssistentInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAssistentInfo.Size = New System.Drawing.Size(442, 15)
        Me.lblAssistentInfo.TabIndex = 14
        Me.lblAssistentInfo.Text = "zusätzliche Information"
        Me.lblAssistentInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblAllgemeinTitel
        '
        Me.lblAllgemeinTitel.BackColor = System.Drawing.SystemColors.Control
        Me.lblAllgemeinTitel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAllgemeinTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllgemeinTitel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAllgemeinTitel.Location = New System.Drawing.Point(7, 7)
        Me.lblAllgemeinTitel.Name = "lblAllgemeinTitel"
        Me.lblAllgemeinTitel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAllgemeinTitel.Size = New System.Drawing.Size(442, 50)
        Me.lblAllgemeinTitel.TabIndex = 5
        Me.lblAllgemeinTitel.Text = "Willkommen Titel"
        Me.lblAllgemeinTitel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblEmail
        '
        Me.lblEmail.BackColor = System.Drawing.SystemColors.Control
        Me.lblEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmail.Location = New System.Drawing.Point(0, 245)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmail.Size = New System.Drawing.Size(78, 15)
        Me.lblEmail.TabIndex = 24
        Me.lblEmail.Text = "Email-Adresse:"
        '
        'lblUserInfo
        '
        Me.lblUserInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserInfo.Location = New System.Drawing.Point(7, 63)
        Me.lblUserInfo.Name = "lblUserInfo"
        Me.lblUserInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserInfo.Size = New System.Drawing.Size(442, 78)
        Me.lblUserInfo.TabIndex = 28
        Me.lblUserInfo.Text = "Informationen zusätzlich"
        '
        'lblBspEmail
        '
        Me.lblBspEmail.BackColor = System.Drawing.SystemColors.Control
        Me.lblBspEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBspEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBspEmail.Location = New System.Drawing.Point(301, 245)
        Me.lblBspEmail.Name = "lblBspEmail"
        Me.lblBspEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBspEmail.Size = New System.Drawing.Size(155, 15)
        Me.lblBspEmail.TabIndex = 27
        Me.lblBspEmail.Text = "(z. B. mustermann@provider.example)"
        '
        'lblBspFirma
        '
        Me.lblBspFirma.BackColor = System.Drawing.SystemColors.Control
        Me.lblBspFirma.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBspFirma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBspFirma.Location = New System.Drawing.Point(301, 210)
        Me.lblBspFirma.Name = "lblBspFirma"
        Me.lblBspFirma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBspFirma.Size = New System.Drawing.Size(155, 15)
        Me.lblBspFirma.TabIndex = 26
        Me.lblBspFirma.Text = "(bei Privat ""keine"" angeben)"
        '
        'lblBspUserName
        '
        Me.lblBspUserName.BackColor = System.Drawing.SystemColors.Control
        Me.lblBspUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBspUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBspUserName.Location = New System.Drawing.Point(301, 175)
        Me.lblBspUserName.Name = "lblBspUserName"
        Me.lblBspUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBspUserName.Size = New System.Drawing.Size(155, 15)
        Me.lblBspUserName.TabIndex = 25
        Me.lblBspUserName.Text = "(z. B. Max Mustermann)"
        '
        'lblFirma
        '
        Me.lblFirma.BackColor = System.Drawing.SystemColors.Control
        Me.lblFirma.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFirma.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirma.Location = New System.Drawing.Point(0, 210)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFirma.Size = New System.Drawing.Size(78, 15)
        Me.lblFirma.TabIndex = 23
        Me.lblFirma.Text = "Firma:"
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserName.Location = New System.Drawing.Point(0, 175)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserName.Size = New System.Drawing.Size(78, 15)
        Me.lblUserName.TabIndex = 22
        Me.lblUserName.Text = "Benutzername:"
        '
        'lblGetUserDataTitel
        '
        Me.lblGetUserDataTitel.BackColor = System.Drawing.SystemColors.Control
        Me.lblGetUserDataTitel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGetUserDataTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGetUserDataTitel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGetUserDataTitel.Location = New System.Drawing.Point(7, 7)
        Me.lblGetUserDataTitel.Name = "lblGetUserDataTitel"
        Me.lblGetUserDataTitel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGetUserDataTitel.Size = New System.Drawing.Size(442, 50)
        Me.lblGetUserDataTitel.TabIndex = 9
        Me.lblGetUserDataTitel.Text = "Benutzerinformationen sammeln"
        Me.lblGetUserDataTitel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(377, 299)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(85, 22)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdWeiter
        '
        Me.cmdWeiter.BackColor = System.Drawing.SystemColors.Control
        Me.cmdWeiter.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdWeiter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdWeiter.Location = New System.Drawing.Point(286, 299)
        Me.cmdWeiter.Name = "cmdWeiter"
        Me.cmdWeiter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdWeiter.Size = New System.Drawing.Size(85, 22)
        Me.cmdWeiter.TabIndex = 14
        Me.cmdWeiter.Text = "Weiter >>"
        Me.cmdWeiter.UseVisualStyleBackColor = False
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(6, 292)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(455, 1)
        Me.Line1.TabIndex = 22
        '
        '_picProductAktivierung_2
        '
        Me._picProductAktivierung_2.BackColor = System.Drawing.SystemColors.Control
        Me._picProductAktivierung_2.Controls.Add(Me.frameActivation)
        Me._picProductAktivierung_2.Controls.Add(Me.txtActivationKey)
        Me._picProductAktivierung_2.Controls.Add(Me.txtProductCode)
        Me._picProductAktivierung_2.Controls.Add(Me.lblProductID)
        Me._picProductAktivierung_2.Controls.Add(Me.lblActivationKey)
        Me._picProductAktivierung_2.Controls.Add(Me.lblActivationTitel)
        Me._picProductAktivierung_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._picProductAktivierung_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picProductAktivierung.SetIndex(Me._picProductAktivierung_2, CType(2, Short))
        Me._picProductAktivierung_2.Location = New System.Drawing.Point(6, 5)
        Me._picProductAktivierung_2.Name = "_picProductAktivierung_2"
        Me._picProductAktivierung_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picProductAktivierung_2.Size = New System.Drawing.Size(515, 274)
        Me._picProductAktivierung_2.TabIndex = 19
        Me._picProductAktivierung_2.TabStop = True
        '
        'frameKontakt
        '
        Me.frameKontakt.BackColor = System.Drawing.SystemColors.Control
        Me.frameKontakt.Controls.Add(Me.Label1)
        Me.frameKontakt.Controls.Add(Me.lblEmailAdresse)
        Me.frameKontakt.Controls.Add(Me.lblEmailTitel)
        Me.frameKontakt.Controls.Add(Me.lblWEBAdresse)
        Me.frameKontakt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameKontakt.Location = New System.Drawing.Point(281, 12)
        Me.frameKontakt.Name = "frameKontakt"
        Me.frameKontakt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameKontakt.Size = New System.Drawing.Size(232, 85)
        Me.frameKontakt.TabIndex = 29
        Me.frameKontakt.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(147, 15)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "E-Mail für evtl. Rückfragen:"
        '
        'lblEmailAdresse
        '
        Me.lblEmailAdresse.AutoSize = True
        Me.lblEmailAdresse.BackColor = System.Drawing.SystemColors.Control
        Me.lblEmailAdresse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEmailAdresse.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblEmailAdresse.Location = New System.Drawing.Point(3, 67)
        Me.lblEmailAdresse.Name = "lblEmailAdresse"
        Me.lblEmailAdresse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailAdresse.Size = New System.Drawing.Size(97, 13)
        Me.lblEmailAdresse.TabIndex = 32
        Me.lblEmailAdresse.Text = "info@vendor.example"
        '
        'lblEmailTitel
        '
        Me.lblEmailTitel.BackColor = System.Drawing.SystemColors.Control
        Me.lblEmailTitel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEmailTitel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmailTitel.Location = New System.Drawing.Point(3, 12)
        Me.lblEmailTitel.Name = "lblEmailTitel"
        Me.lblEmailTitel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEmailTitel.Size = New System.Drawing.Size(114, 15)
        Me.lblEmailTitel.TabIndex = 31
        Me.lblEmailTitel.Text = "Online-Bestellformular:"
        '
        'lblWEBAdresse
        '
        Me.lblWEBAdresse.AutoSize = True
        Me.lblWEBAdresse.BackColor = System.Drawing.SystemColors.Control
        Me.lblWEBAdresse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblWEBAdresse.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblWEBAdresse.Location = New System.Drawing.Point(3, 28)
        Me.lblWEBAdresse.Name = "lblWEBAdresse"
        Me.lblWEBAdresse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWEBAdresse.Size = New System.Drawing.Size(224, 13)
        Me.lblWEBAdresse.TabIndex = 30
        Me.lblWEBAdresse.Text = "www.vendor.example/bestellung.html"
        '
        'frameActivation
        '
        Me.frameActivation.BackColor = System.Drawing.SystemColors.Control
        Me.frameActivation.Controls.Add(Me.frameKontakt)
        Me.frameActivation.Controls.Add(Me.lblActivationInfo)
        Me.frameActivation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameActivation.Location = New System.Drawing.Point(0, 63)
        Me.frameActivation.Name = "frameActivation"
        Me.frameActivation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameActivation.Size = New System.Drawing.Size(515, 106)
        Me.frameActivation.TabIndex = 17
        Me.frameActivation.TabStop = False
        Me.frameActivation.Text = "Bestellung und Aktivierung"
        '
        'lblActivationInfo
        '
        Me.lblActivationInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblActivationInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblActivationInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblActivationInfo.Location = New System.Drawing.Point(7, 16)
        Me.lblActivationInfo.Name = "lblActivationInfo"
        Me.lblActivationInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblActivationInfo.Size = New System.Drawing.Size(273, 86)
        Me.lblActivationInfo.TabIndex = 18
        Me.lblActivationInfo.Text = "Informationen"
        '
        'txtActivationKey
        '
        Me.txtActivationKey.AcceptsReturn = True
        Me.txtActivationKey.BackColor = System.Drawing.SystemColors.Window
        Me.txtActivationKey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtActivationKey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtActivationKey.Location = New System.Drawing.Point(0, 245)
        Me.txtActivationKey.MaxLength = 0
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtActivationKey.Size = New System.Drawing.Size(515, 20)
        Me.txtActivationKey.TabIndex = 8
        Me.txtActivationKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtProductCode
        '
        Me.txtProductCode.AcceptsReturn = True
        Me.txtProductCode.BackColor = System.Drawing.SystemColors.Control
        Me.txtProductCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProductCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProductCode.Location = New System.Drawing.Point(0, 189)
        Me.txtProductCode.MaxLength = 0
        Me.txtProductCode.Name = "txtProductCode"
        Me.txtProductCode.ReadOnly = True
        Me.txtProductCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProductCode.Size = New System.Drawing.Size(515, 20)
        Me.txtProductCode.TabIndex = 7
        Me.txtProductCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblProductID
        '
        Me.lblProductID.BackColor = System.Drawing.SystemColors.Control
        Me.lblProductID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProductID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProductID.Location = New System.Drawing.Point(0, 172)
        Me.lblProductID.Name = "lblProductID"
        Me.lblProductID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProductID.Size = New System.Drawing.Size(295, 15)
        Me.lblProductID.TabIndex = 16
        Me.lblProductID.Text = "Produkt-ID:"
        '
        'lblActivationKey
        '
        Me.lblActivationKey.BackColor = System.Drawing.SystemColors.Control
        Me.lblActivationKey.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblActivationKey.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblActivationKey.Location = New System.Drawing.Point(0, 228)
        Me.lblActivationKey.Name = "lblActivationKey"
        Me.lblActivationKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblActivationKey.Size = New System.Drawing.Size(295, 15)
        Me.lblActivationKey.TabIndex = 15
        Me.lblActivationKey.Text = "Bitte geben Sie in dieses Feld den Aktivierungsschlüssel ein:"
        '
        'lblActivationTitel
        '
        Me.lblActivationTitel.BackColor = System.Drawing.SystemColors.Control
        Me.lblActivationTitel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblActivationTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActivationTitel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblActivationTitel.Location = New System.Drawing.Point(7, 7)
        Me.lblActivationTitel.Name = "lblActivationTitel"
        Me.lblActivationTitel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblActivationTitel.Size = New System.Drawing.Size(442, 50)
        Me.lblActivationTitel.TabIndex = 10
        Me.lblActivationTitel.Text = "Aktivierung Titel"
        Me.lblActivationTitel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_picProductAktivierung_3
        '
        Me._picProductAktivierung_3.BackColor = System.Drawing.SystemColors.Control
        Me._picProductAktivierung_3.Controls.Add(Me.lblReadyToRunInfo)
        Me._picProductAktivierung_3.Controls.Add(Me.lblReadyToRunTitel)
        Me._picProductAktivierung_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._picProductAktivierung_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picProductAktivierung.SetIndex(Me._picProductAktivierung_3, CType(3, Short))
        Me._picProductAktivierung_3.Location = New System.Drawing.Point(6, 5)
        Me._picProductAktivierung_3.Name = "_picProductAktivierung_3"
        Me._picProductAktivierung_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picProductAktivierung_3.Size = New System.Drawing.Size(456, 274)
        Me._picProductAktivierung_3.TabIndex = 20
        Me._picProductAktivierung_3.TabStop = True
        '
        'lblReadyToRunInfo
        '
        Me.lblReadyToRunInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblReadyToRunInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReadyToRunInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReadyToRunInfo.Location = New System.Drawing.Point(7, 140)
        Me.lblReadyToRunInfo.Name = "lblReadyToRunInfo"
        Me.lblReadyToRunInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReadyToRunInfo.Size = New System.Drawing.Size(442, 29)
        Me.lblReadyToRunInfo.TabIndex = 13
        Me.lblReadyToRunInfo.Text = "Informationen zum Fertigstellen"
        Me.lblReadyToRunInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblReadyToRunTitel
        '
        Me.lblReadyToRunTitel.BackColor = System.Drawing.SystemColors.Control
        Me.lblReadyToRunTitel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReadyToRunTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadyToRunTitel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReadyToRunTitel.Location = New System.Drawing.Point(7, 7)
        Me.lblReadyToRunTitel.Name = "lblReadyToRunTitel"
        Me.lblReadyToRunTitel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReadyToRunTitel.Size = New System.Drawing.Size(442, 50)
        Me.lblReadyToRunTitel.TabIndex = 12
        Me.lblReadyToRunTitel.Text = "Fertigstellen Titel"
        Me.lblReadyToRunTitel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_picProductAktivierung_1
        '
        Me._picProductAktivierung_1.BackColor = System.Drawing.SystemColors.Control
        Me._picProductAktivierung_1.Controls.Add(Me.txtEmail)
        Me._picProductAktivierung_1.Controls.Add(Me.txtFirma)
        Me._picProductAktivierung_1.Controls.Add(Me.txtUserName)
        Me._picProductAktivierung_1.Controls.Add(Me.Line2)
        Me._picProductAktivierung_1.Controls.Add(Me.lblEmail)
        Me._picProductAktivierung_1.Controls.Add(Me.lblUserInfo)
        Me._picProductAktivierung_1.Controls.Add(Me.lblBspEmail)
        Me._picProductAktivierung_1.Controls.Add(Me.lblBspFirma)
        Me._picProductAktivierung_1.Controls.Add(Me.lblBspUserName)
        Me._picProductAktivierung_1.Controls.Add(Me.lblFirma)
        Me._picProductAktivierung_1.Controls.Add(Me.lblUserName)
        Me._picProductAktivierung_1.Controls.Add(Me.lblGetUserDataTitel)
        Me._picProductAktivierung_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._picProductAktivierung_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picProductAktivierung.SetIndex(Me._picProductAktivierung_1, CType(1, Short))
        Me._picProductAktivierung_1.Location = New System.Drawing.Point(6, 5)
        Me._picProductAktivierung_1.Name = "_picProductAktivierung_1"
        Me._picProductAktivierung_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._picProductAktivierung_1.Size = New System.Drawing.Size(456, 274)
        Me._picProductAktivierung_1.TabIndex = 18
        Me._picProductAktivierung_1.TabStop = True
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEmail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEmail.Location = New System.Drawing.Point(84, 245)
        Me.txtEmail.MaxLength = 40
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Size = New System.Drawing.Size(211, 20)
        Me.txtEmail.TabIndex = 21
        Me.txtEmail.Text = "Email-Adresse"
        '
        'txtFirma
        '
        Me.txtFirma.AcceptsReturn = True
        Me.txtFirma.BackColor = System.Drawing.SystemColors.Window
        Me.txtFirma.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFirma.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFirma.Location = New System.Drawing.Point(84, 210)
        Me.txtFirma.MaxLength = 40
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFirma.Size = New System.Drawing.Size(211, 20)
        Me.txtFirma.TabIndex = 20
        Me.txtFirma.Text = "Firma"
        '
        'txtUserName
        '
        Me.txtUserName.AcceptsReturn = True
        Me.txtUserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserName.Location = New System.Drawing.Point(84, 175)
        Me.txtUserName.MaxLength = 40
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserName.Size = New System.Drawing.Size(211, 20)
        Me.txtUserName.TabIndex = 19
        Me.txtUserName.Text = "Benutzername"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(0, 147)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(455, 1)
        Me.Line2.TabIndex = 22
        '
        'cmdZurück
        '
        Me.cmdZurück.BackColor = System.Drawing.SystemColors.Control
        Me.cmdZurück.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdZurück.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdZurück.Location = New System.Drawing.Point(195, 299)
        Me.cmdZurück.Name = "cmdZurück"
        Me.cmdZurück.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdZurück.Size = New System.Drawing.Size(85, 22)
        Me.cmdZurück.TabIndex = 16
        Me.cmdZurück.Text = "<< Zurück"
        Me.cmdZurück.UseVisualStyleBackColor = False
        '
        'frmProductActivation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 328)
        Me.Controls.Add(Me._picProductAktivierung_2)
        Me.Controls.Add(Me._picProductAktivierung_1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdWeiter)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.cmdZurück)
        Me.Controls.Add(Me._picProductAktivierung_0)
        Me.Controls.Add(Me._picProductAktivierung_3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmProductActivation"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Produktaktivierung"
        Me._picProductAktivierung_0.ResumeLayout(False)
        CType(Me.picProductAktivierung, System.ComponentModel.ISupportInitialize).EndInit()
        Me._picProductAktivierung_2.ResumeLayout(False)
        Me._picProductAktivierung_2.PerformLayout()
        Me.frameKontakt.ResumeLayout(False)
        Me.frameKontakt.PerformLayout()
        Me.frameActivation.ResumeLayout(False)
        Me._picProductAktivierung_3.ResumeLayout(False)
        Me._picProductAktivierung_1.ResumeLayout(False)
        Me._picProductAktivierung_1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
