<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartDialog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Check_Sattel = New System.Windows.Forms.CheckBox()
        Me.Check_Frontkran = New System.Windows.Forms.CheckBox()
        Me.Check_Kuehlgeraet = New System.Windows.Forms.CheckBox()
        Me.Check_Heckkran = New System.Windows.Forms.CheckBox()
        Me.Check_SELLAVIO = New System.Windows.Forms.CheckBox()
        Me.Check_Unterfalt = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBox_3ASattel_Front = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3ASattel = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2ASattel_Front = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2ASattel = New System.Windows.Forms.PictureBox()
        Me.RadioButton_3A = New System.Windows.Forms.RadioButton()
        Me.PictureBox_3AFront_Unterfalt = New System.Windows.Forms.PictureBox()
        Me.RadioButton_2A = New System.Windows.Forms.RadioButton()
        Me.PictureBox_3AFront_SELLAVIO = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3AFrontkran = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3AHeckkran = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3AUnterfalt_K = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3ALBW_K = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3A_K = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3AUnterfalt = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3A_Basis = New System.Windows.Forms.PictureBox()
        Me.PictureBox_3ALBW = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2AFront_Unterfalt = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2AFront_SELLAVIO = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2AFrontkran = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2AHeckkran = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2AUnterfalt_K = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2ALBW_K = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2A_K = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2AUnterfalt = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2A_Basis = New System.Windows.Forms.PictureBox()
        Me.PictureBox_2ALBW = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox_LKW = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox_3ASattel_Front, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3ASattel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2ASattel_Front, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2ASattel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3AFront_Unterfalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3AFront_SELLAVIO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3AFrontkran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3AHeckkran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3AUnterfalt_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3ALBW_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3A_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3AUnterfalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3A_Basis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_3ALBW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2AFront_Unterfalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2AFront_SELLAVIO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2AFrontkran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2AHeckkran, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2AUnterfalt_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2ALBW_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2A_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2AUnterfalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2A_Basis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_2ALBW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox_LKW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(435, 422)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Check_Sattel)
        Me.GroupBox1.Controls.Add(Me.Check_Frontkran)
        Me.GroupBox1.Controls.Add(Me.Check_Kuehlgeraet)
        Me.GroupBox1.Controls.Add(Me.Check_Heckkran)
        Me.GroupBox1.Controls.Add(Me.Check_SELLAVIO)
        Me.GroupBox1.Controls.Add(Me.Check_Unterfalt)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 182)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 162)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ausrüstung"
        '
        'Check_Sattel
        '
        Me.Check_Sattel.AutoSize = True
        Me.Check_Sattel.Location = New System.Drawing.Point(5, 135)
        Me.Check_Sattel.Name = "Check_Sattel"
        Me.Check_Sattel.Size = New System.Drawing.Size(115, 17)
        Me.Check_Sattel.TabIndex = 9
        Me.Check_Sattel.Text = "Sattelzugmaschine"
        Me.Check_Sattel.UseVisualStyleBackColor = True
        '
        'Check_Frontkran
        '
        Me.Check_Frontkran.AutoSize = True
        Me.Check_Frontkran.Location = New System.Drawing.Point(5, 112)
        Me.Check_Frontkran.Name = "Check_Frontkran"
        Me.Check_Frontkran.Size = New System.Drawing.Size(71, 17)
        Me.Check_Frontkran.TabIndex = 8
        Me.Check_Frontkran.Text = "Frontkran"
        Me.Check_Frontkran.UseVisualStyleBackColor = True
        '
        'Check_Kuehlgeraet
        '
        Me.Check_Kuehlgeraet.AutoSize = True
        Me.Check_Kuehlgeraet.Location = New System.Drawing.Point(6, 20)
        Me.Check_Kuehlgeraet.Name = "Check_Kuehlgeraet"
        Me.Check_Kuehlgeraet.Size = New System.Drawing.Size(71, 17)
        Me.Check_Kuehlgeraet.TabIndex = 4
        Me.Check_Kuehlgeraet.Text = "Kühlgerät"
        Me.Check_Kuehlgeraet.UseVisualStyleBackColor = True
        '
        'Check_Heckkran
        '
        Me.Check_Heckkran.AutoSize = True
        Me.Check_Heckkran.Location = New System.Drawing.Point(5, 89)
        Me.Check_Heckkran.Name = "Check_Heckkran"
        Me.Check_Heckkran.Size = New System.Drawing.Size(73, 17)
        Me.Check_Heckkran.TabIndex = 7
        Me.Check_Heckkran.Text = "Heckkran"
        Me.Check_Heckkran.UseVisualStyleBackColor = True
        '
        'Check_SELLAVIO
        '
        Me.Check_SELLAVIO.AutoSize = True
        Me.Check_SELLAVIO.Location = New System.Drawing.Point(6, 43)
        Me.Check_SELLAVIO.Name = "Check_SELLAVIO"
        Me.Check_SELLAVIO.Size = New System.Drawing.Size(97, 17)
        Me.Check_SELLAVIO.TabIndex = 5
        Me.Check_SELLAVIO.Text = "Ladebordwand"
        Me.Check_SELLAVIO.UseVisualStyleBackColor = True
        '
        'Check_Unterfalt
        '
        Me.Check_Unterfalt.AutoSize = True
        Me.Check_Unterfalt.Location = New System.Drawing.Point(6, 66)
        Me.Check_Unterfalt.Name = "Check_Unterfalt"
        Me.Check_Unterfalt.Size = New System.Drawing.Size(140, 17)
        Me.Check_Unterfalt.TabIndex = 6
        Me.Check_Unterfalt.Text = "Unterfalt-Ladebordwand"
        Me.Check_Unterfalt.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3ASattel_Front)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3ASattel)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2ASattel_Front)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2ASattel)
        Me.GroupBox2.Controls.Add(Me.RadioButton_3A)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3AFront_Unterfalt)
        Me.GroupBox2.Controls.Add(Me.RadioButton_2A)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3AFront_SELLAVIO)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3AFrontkran)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3AHeckkran)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3AUnterfalt_K)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3ALBW_K)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3A_K)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3AUnterfalt)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3A_Basis)
        Me.GroupBox2.Controls.Add(Me.PictureBox_3ALBW)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2AFront_Unterfalt)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2AFront_SELLAVIO)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2AFrontkran)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2AHeckkran)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2AUnterfalt_K)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2ALBW_K)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2A_K)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2AUnterfalt)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2A_Basis)
        Me.GroupBox2.Controls.Add(Me.PictureBox_2ALBW)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(587, 457)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fahrzeug-Konfiguration"
        '
        'PictureBox_3ASattel_Front
        '
        Me.PictureBox_3ASattel_Front.ErrorImage = Nothing
        Me.PictureBox_3ASattel_Front.Image = CType(resources.GetObject("PictureBox_3ASattel_Front.Image"), System.Drawing.Image)
        Me.PictureBox_3ASattel_Front.InitialImage = Nothing
        Me.PictureBox_3ASattel_Front.Location = New System.Drawing.Point(172, 433)
        Me.PictureBox_3ASattel_Front.Name = "PictureBox_3ASattel_Front"
        Me.PictureBox_3ASattel_Front.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3ASattel_Front.TabIndex = 29
        Me.PictureBox_3ASattel_Front.TabStop = False
        Me.PictureBox_3ASattel_Front.Visible = False
        '
        'PictureBox_3ASattel
        '
        Me.PictureBox_3ASattel.ErrorImage = Nothing
        Me.PictureBox_3ASattel.Image = CType(resources.GetObject("PictureBox_3ASattel.Image"), System.Drawing.Image)
        Me.PictureBox_3ASattel.InitialImage = Nothing
        Me.PictureBox_3ASattel.Location = New System.Drawing.Point(141, 433)
        Me.PictureBox_3ASattel.Name = "PictureBox_3ASattel"
        Me.PictureBox_3ASattel.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3ASattel.TabIndex = 28
        Me.PictureBox_3ASattel.TabStop = False
        Me.PictureBox_3ASattel.Visible = False
        '
        'PictureBox_2ASattel_Front
        '
        Me.PictureBox_2ASattel_Front.ErrorImage = Nothing
        Me.PictureBox_2ASattel_Front.Image = CType(resources.GetObject("PictureBox_2ASattel_Front.Image"), System.Drawing.Image)
        Me.PictureBox_2ASattel_Front.InitialImage = Nothing
        Me.PictureBox_2ASattel_Front.Location = New System.Drawing.Point(361, 433)
        Me.PictureBox_2ASattel_Front.Name = "PictureBox_2ASattel_Front"
        Me.PictureBox_2ASattel_Front.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2ASattel_Front.TabIndex = 27
        Me.PictureBox_2ASattel_Front.TabStop = False
        Me.PictureBox_2ASattel_Front.Visible = False
        '
        'PictureBox_2ASattel
        '
        Me.PictureBox_2ASattel.ErrorImage = Nothing
        Me.PictureBox_2ASattel.Image = CType(resources.GetObject("PictureBox_2ASattel.Image"), System.Drawing.Image)
        Me.PictureBox_2ASattel.InitialImage = Nothing
        Me.PictureBox_2ASattel.Location = New System.Drawing.Point(330, 433)
        Me.PictureBox_2ASattel.Name = "PictureBox_2ASattel"
        Me.PictureBox_2ASattel.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2ASattel.TabIndex = 26
        Me.PictureBox_2ASattel.TabStop = False
        Me.PictureBox_2ASattel.Visible = False
        '
        'RadioButton_3A
        '
        Me.RadioButton_3A.AutoSize = True
        Me.RadioButton_3A.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_3A.Location = New System.Drawing.Point(134, 19)
        Me.RadioButton_3A.Name = "RadioButton_3A"
        Me.RadioButton_3A.Size = New System.Drawing.Size(92, 19)
        Me.RadioButton_3A.TabIndex = 5
        Me.RadioButton_3A.TabStop = True
        Me.RadioButton_3A.Text = "3-Achs-LKW"
        Me.RadioButton_3A.UseVisualStyleBackColor = True
        '
        'PictureBox_3AFront_Unterfalt
        '
        Me.PictureBox_3AFront_Unterfalt.ErrorImage = Nothing
        Me.PictureBox_3AFront_Unterfalt.Image = CType(resources.GetObject("PictureBox_3AFront_Unterfalt.Image"), System.Drawing.Image)
        Me.PictureBox_3AFront_Unterfalt.InitialImage = Nothing
        Me.PictureBox_3AFront_Unterfalt.Location = New System.Drawing.Point(110, 433)
        Me.PictureBox_3AFront_Unterfalt.Name = "PictureBox_3AFront_Unterfalt"
        Me.PictureBox_3AFront_Unterfalt.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3AFront_Unterfalt.TabIndex = 25
        Me.PictureBox_3AFront_Unterfalt.TabStop = False
        Me.PictureBox_3AFront_Unterfalt.Visible = False
        '
        'RadioButton_2A
        '
        Me.RadioButton_2A.AutoSize = True
        Me.RadioButton_2A.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButton_2A.Location = New System.Drawing.Point(18, 19)
        Me.RadioButton_2A.Name = "RadioButton_2A"
        Me.RadioButton_2A.Size = New System.Drawing.Size(92, 19)
        Me.RadioButton_2A.TabIndex = 4
        Me.RadioButton_2A.TabStop = True
        Me.RadioButton_2A.Text = "2-Achs-LKW"
        Me.RadioButton_2A.UseVisualStyleBackColor = True
        '
        'PictureBox_3AFront_SELLAVIO
        '
        Me.PictureBox_3AFront_SELLAVIO.ErrorImage = Nothing
        Me.PictureBox_3AFront_SELLAVIO.Image = CType(resources.GetObject("PictureBox_3AFront_SELLAVIO.Image"), System.Drawing.Image)
        Me.PictureBox_3AFront_SELLAVIO.InitialImage = Nothing
        Me.PictureBox_3AFront_SELLAVIO.Location = New System.Drawing.Point(79, 433)
        Me.PictureBox_3AFront_SELLAVIO.Name = "PictureBox_3AFront_SELLAVIO"
        Me.PictureBox_3AFront_SELLAVIO.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3AFront_SELLAVIO.TabIndex = 24
        Me.PictureBox_3AFront_SELLAVIO.TabStop = False
        Me.PictureBox_3AFront_SELLAVIO.Visible = False
        '
        'PictureBox_3AFrontkran
        '
        Me.PictureBox_3AFrontkran.ErrorImage = Nothing
        Me.PictureBox_3AFrontkran.Image = CType(resources.GetObject("PictureBox_3AFrontkran.Image"), System.Drawing.Image)
        Me.PictureBox_3AFrontkran.InitialImage = Nothing
        Me.PictureBox_3AFrontkran.Location = New System.Drawing.Point(51, 433)
        Me.PictureBox_3AFrontkran.Name = "PictureBox_3AFrontkran"
        Me.PictureBox_3AFrontkran.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3AFrontkran.TabIndex = 23
        Me.PictureBox_3AFrontkran.TabStop = False
        Me.PictureBox_3AFrontkran.Visible = False
        '
        'PictureBox_3AHeckkran
        '
        Me.PictureBox_3AHeckkran.ErrorImage = Nothing
        Me.PictureBox_3AHeckkran.Image = CType(resources.GetObject("PictureBox_3AHeckkran.Image"), System.Drawing.Image)
        Me.PictureBox_3AHeckkran.InitialImage = Nothing
        Me.PictureBox_3AHeckkran.Location = New System.Drawing.Point(18, 433)
        Me.PictureBox_3AHeckkran.Name = "PictureBox_3AHeckkran"
        Me.PictureBox_3AHeckkran.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3AHeckkran.TabIndex = 22
        Me.PictureBox_3AHeckkran.TabStop = False
        Me.PictureBox_3AHeckkran.Visible = False
        '
        'PictureBox_3AUnterfalt_K
        '
        Me.PictureBox_3AUnterfalt_K.ErrorImage = Nothing
        Me.PictureBox_3AUnterfalt_K.Image = CType(resources.GetObject("PictureBox_3AUnterfalt_K.Image"), System.Drawing.Image)
        Me.PictureBox_3AUnterfalt_K.InitialImage = Nothing
        Me.PictureBox_3AUnterfalt_K.Location = New System.Drawing.Point(172, 407)
        Me.PictureBox_3AUnterfalt_K.Name = "PictureBox_3AUnterfalt_K"
        Me.PictureBox_3AUnterfalt_K.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3AUnterfalt_K.TabIndex = 21
        Me.PictureBox_3AUnterfalt_K.TabStop = False
        Me.PictureBox_3AUnterfalt_K.Visible = False
        '
        'PictureBox_3ALBW_K
        '
        Me.PictureBox_3ALBW_K.ErrorImage = Nothing
        Me.PictureBox_3ALBW_K.Image = CType(resources.GetObject("PictureBox_3ALBW_K.Image"), System.Drawing.Image)
        Me.PictureBox_3ALBW_K.InitialImage = Nothing
        Me.PictureBox_3ALBW_K.Location = New System.Drawing.Point(141, 407)
        Me.PictureBox_3ALBW_K.Name = "PictureBox_3ALBW_K"
        Me.PictureBox_3ALBW_K.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3ALBW_K.TabIndex = 20
        Me.PictureBox_3ALBW_K.TabStop = False
        Me.PictureBox_3ALBW_K.Visible = False
        '
        'PictureBox_3A_K
        '
        Me.PictureBox_3A_K.ErrorImage = Nothing
        Me.PictureBox_3A_K.Image = CType(resources.GetObject("PictureBox_3A_K.Image"), System.Drawing.Image)
        Me.PictureBox_3A_K.InitialImage = Nothing
        Me.PictureBox_3A_K.Location = New System.Drawing.Point(110, 407)
        Me.PictureBox_3A_K.Name = "PictureBox_3A_K"
        Me.PictureBox_3A_K.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3A_K.TabIndex = 19
        Me.PictureBox_3A_K.TabStop = False
        Me.PictureBox_3A_K.Visible = False
        '
        'PictureBox_3AUnterfalt
        '
        Me.PictureBox_3AUnterfalt.ErrorImage = Nothing
        Me.PictureBox_3AUnterfalt.Image = CType(resources.GetObject("PictureBox_3AUnterfalt.Image"), System.Drawing.Image)
        Me.PictureBox_3AUnterfalt.InitialImage = Nothing
        Me.PictureBox_3AUnterfalt.Location = New System.Drawing.Point(80, 407)
        Me.PictureBox_3AUnterfalt.Name = "PictureBox_3AUnterfalt"
        Me.PictureBox_3AUnterfalt.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3AUnterfalt.TabIndex = 18
        Me.PictureBox_3AUnterfalt.TabStop = False
        Me.PictureBox_3AUnterfalt.Visible = False
        '
        'PictureBox_3A_Basis
        '
        Me.PictureBox_3A_Basis.ErrorImage = Nothing
        Me.PictureBox_3A_Basis.Image = CType(resources.GetObject("PictureBox_3A_Basis.Image"), System.Drawing.Image)
        Me.PictureBox_3A_Basis.InitialImage = Nothing
        Me.PictureBox_3A_Basis.Location = New System.Drawing.Point(18, 407)
        Me.PictureBox_3A_Basis.Name = "PictureBox_3A_Basis"
        Me.PictureBox_3A_Basis.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3A_Basis.TabIndex = 17
        Me.PictureBox_3A_Basis.TabStop = False
        Me.PictureBox_3A_Basis.Visible = False
        '
        'PictureBox_3ALBW
        '
        Me.PictureBox_3ALBW.ErrorImage = Nothing
        Me.PictureBox_3ALBW.Image = CType(resources.GetObject("PictureBox_3ALBW.Image"), System.Drawing.Image)
        Me.PictureBox_3ALBW.InitialImage = Nothing
        Me.PictureBox_3ALBW.Location = New System.Drawing.Point(49, 407)
        Me.PictureBox_3ALBW.Name = "PictureBox_3ALBW"
        Me.PictureBox_3ALBW.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_3ALBW.TabIndex = 16
        Me.PictureBox_3ALBW.TabStop = False
        Me.PictureBox_3ALBW.Visible = False
        '
        'PictureBox_2AFront_Unterfalt
        '
        Me.PictureBox_2AFront_Unterfalt.ErrorImage = Nothing
        Me.PictureBox_2AFront_Unterfalt.Image = CType(resources.GetObject("PictureBox_2AFront_Unterfalt.Image"), System.Drawing.Image)
        Me.PictureBox_2AFront_Unterfalt.InitialImage = Nothing
        Me.PictureBox_2AFront_Unterfalt.Location = New System.Drawing.Point(299, 433)
        Me.PictureBox_2AFront_Unterfalt.Name = "PictureBox_2AFront_Unterfalt"
        Me.PictureBox_2AFront_Unterfalt.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2AFront_Unterfalt.TabIndex = 14
        Me.PictureBox_2AFront_Unterfalt.TabStop = False
        Me.PictureBox_2AFront_Unterfalt.Visible = False
        '
        'PictureBox_2AFront_SELLAVIO
        '
        Me.PictureBox_2AFront_SELLAVIO.ErrorImage = Nothing
        Me.PictureBox_2AFront_SELLAVIO.Image = CType(resources.GetObject("PictureBox_2AFront_SELLAVIO.Image"), System.Drawing.Image)
        Me.PictureBox_2AFront_SELLAVIO.InitialImage = Nothing
        Me.PictureBox_2AFront_SELLAVIO.Location = New System.Drawing.Point(265, 433)
        Me.PictureBox_2AFront_SELLAVIO.Name = "PictureBox_2AFront_SELLAVIO"
        Me.PictureBox_2AFront_SELLAVIO.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2AFront_SELLAVIO.TabIndex = 13
        Me.PictureBox_2AFront_SELLAVIO.TabStop = False
        Me.PictureBox_2AFront_SELLAVIO.Visible = False
        '
        'PictureBox_2AFrontkran
        '
        Me.PictureBox_2AFrontkran.ErrorImage = Nothing
        Me.PictureBox_2AFrontkran.Image = CType(resources.GetObject("PictureBox_2AFrontkran.Image"), System.Drawing.Image)
        Me.PictureBox_2AFrontkran.InitialImage = Nothing
        Me.PictureBox_2AFrontkran.Location = New System.Drawing.Point(234, 433)
        Me.PictureBox_2AFrontkran.Name = "PictureBox_2AFrontkran"
        Me.PictureBox_2AFrontkran.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2AFrontkran.TabIndex = 12
        Me.PictureBox_2AFrontkran.TabStop = False
        Me.PictureBox_2AFrontkran.Visible = False
        '
        'PictureBox_2AHeckkran
        '
        Me.PictureBox_2AHeckkran.ErrorImage = Nothing
        Me.PictureBox_2AHeckkran.Image = CType(resources.GetObject("PictureBox_2AHeckkran.Image"), System.Drawing.Image)
        Me.PictureBox_2AHeckkran.InitialImage = Nothing
        Me.PictureBox_2AHeckkran.Location = New System.Drawing.Point(203, 433)
        Me.PictureBox_2AHeckkran.Name = "PictureBox_2AHeckkran"
        Me.PictureBox_2AHeckkran.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2AHeckkran.TabIndex = 11
        Me.PictureBox_2AHeckkran.TabStop = False
        Me.PictureBox_2AHeckkran.Visible = False
        '
        'PictureBox_2AUnterfalt_K
        '
        Me.PictureBox_2AUnterfalt_K.ErrorImage = Nothing
        Me.PictureBox_2AUnterfalt_K.Image = CType(resources.GetObject("PictureBox_2AUnterfalt_K.Image"), System.Drawing.Image)
        Me.PictureBox_2AUnterfalt_K.InitialImage = Nothing
        Me.PictureBox_2AUnterfalt_K.Location = New System.Drawing.Point(361, 407)
        Me.PictureBox_2AUnterfalt_K.Name = "PictureBox_2AUnterfalt_K"
        Me.PictureBox_2AUnterfalt_K.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2AUnterfalt_K.TabIndex = 10
        Me.PictureBox_2AUnterfalt_K.TabStop = False
        Me.PictureBox_2AUnterfalt_K.Visible = False
        '
        'PictureBox_2ALBW_K
        '
        Me.PictureBox_2ALBW_K.ErrorImage = Nothing
        Me.PictureBox_2ALBW_K.Image = CType(resources.GetObject("PictureBox_2ALBW_K.Image"), System.Drawing.Image)
        Me.PictureBox_2ALBW_K.InitialImage = Nothing
        Me.PictureBox_2ALBW_K.Location = New System.Drawing.Point(330, 407)
        Me.PictureBox_2ALBW_K.Name = "PictureBox_2ALBW_K"
        Me.PictureBox_2ALBW_K.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2ALBW_K.TabIndex = 9
        Me.PictureBox_2ALBW_K.TabStop = False
        Me.PictureBox_2ALBW_K.Visible = False
        '
        'PictureBox_2A_K
        '
        Me.PictureBox_2A_K.ErrorImage = Nothing
        Me.PictureBox_2A_K.Image = CType(resources.GetObject("PictureBox_2A_K.Image"), System.Drawing.Image)
        Me.PictureBox_2A_K.InitialImage = Nothing
        Me.PictureBox_2A_K.Location = New System.Drawing.Point(299, 407)
        Me.PictureBox_2A_K.Name = "PictureBox_2A_K"
        Me.PictureBox_2A_K.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2A_K.TabIndex = 8
        Me.PictureBox_2A_K.TabStop = False
        Me.PictureBox_2A_K.Visible = False
        '
        'PictureBox_2AUnterfalt
        '
        Me.PictureBox_2AUnterfalt.ErrorImage = Nothing
        Me.PictureBox_2AUnterfalt.Image = CType(resources.GetObject("PictureBox_2AUnterfalt.Image"), System.Drawing.Image)
        Me.PictureBox_2AUnterfalt.InitialImage = Nothing
        Me.PictureBox_2AUnterfalt.Location = New System.Drawing.Point(266, 407)
        Me.PictureBox_2AUnterfalt.Name = "PictureBox_2AUnterfalt"
        Me.PictureBox_2AUnterfalt.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2AUnterfalt.TabIndex = 7
        Me.PictureBox_2AUnterfalt.TabStop = False
        Me.PictureBox_2AUnterfalt.Visible = False
        '
        'PictureBox_2A_Basis
        '
        Me.PictureBox_2A_Basis.ErrorImage = Nothing
        Me.PictureBox_2A_Basis.Image = CType(resources.GetObject("PictureBox_2A_Basis.Image"), System.Drawing.Image)
        Me.PictureBox_2A_Basis.InitialImage = Nothing
        Me.PictureBox_2A_Basis.Location = New System.Drawing.Point(203, 407)
        Me.PictureBox_2A_Basis.Name = "PictureBox_2A_Basis"
        Me.PictureBox_2A_Basis.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2A_Basis.TabIndex = 6
        Me.PictureBox_2A_Basis.TabStop = False
        Me.PictureBox_2A_Basis.Visible = False
        '
        'PictureBox_2ALBW
        '
        Me.PictureBox_2ALBW.ErrorImage = Nothing
        Me.PictureBox_2ALBW.Image = CType(resources.GetObject("PictureBox_2ALBW.Image"), System.Drawing.Image)
        Me.PictureBox_2ALBW.InitialImage = Nothing
        Me.PictureBox_2ALBW.Location = New System.Drawing.Point(232, 407)
        Me.PictureBox_2ALBW.Name = "PictureBox_2ALBW"
        Me.PictureBox_2ALBW.Size = New System.Drawing.Size(25, 20)
        Me.PictureBox_2ALBW.TabIndex = 5
        Me.PictureBox_2ALBW.TabStop = False
        Me.PictureBox_2ALBW.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox_LKW)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 46)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(318, 355)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "2-Achs-LKW"
        '
        'PictureBox_LKW
        '
        Me.PictureBox_LKW.BackgroundImage = CType(resources.GetObject("PictureBox_LKW.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox_LKW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox_LKW.Location = New System.Drawing.Point(15, 35)
        Me.PictureBox_LKW.Name = "PictureBox_LKW"
        Me.PictureBox_LKW.Size = New System.Drawing.Size(290, 131)
        Me.PictureBox_LKW.TabIndex = 3
        Me.PictureBox_LKW.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(345, 51)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(231, 350)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'StartDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 482)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StartDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fahrzeug-Konfiguration"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox_3ASattel_Front, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3ASattel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2ASattel_Front, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2ASattel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3AFront_Unterfalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3AFront_SELLAVIO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3AFrontkran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3AHeckkran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3AUnterfalt_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3ALBW_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3A_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3AUnterfalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3A_Basis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_3ALBW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2AFront_Unterfalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2AFront_SELLAVIO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2AFrontkran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2AHeckkran, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2AUnterfalt_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2ALBW_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2A_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2AUnterfalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2A_Basis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_2ALBW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox_LKW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox_LKW As System.Windows.Forms.PictureBox
    Friend WithEvents Check_Frontkran As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Heckkran As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Unterfalt As System.Windows.Forms.CheckBox
    Friend WithEvents Check_SELLAVIO As System.Windows.Forms.CheckBox
    Friend WithEvents Check_Kuehlgeraet As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox_2ALBW As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2A_Basis As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2AUnterfalt As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2A_K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2AUnterfalt_K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2ALBW_K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2AHeckkran As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2AFrontkran As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2AFront_Unterfalt As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_2AFront_SELLAVIO As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3AFront_Unterfalt As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3AFront_SELLAVIO As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3AFrontkran As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3AHeckkran As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3AUnterfalt_K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3ALBW_K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3A_K As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3AUnterfalt As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3A_Basis As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3ALBW As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton_3A As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_2A As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox_2ASattel As System.Windows.Forms.PictureBox
    Friend WithEvents Check_Sattel As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox_2ASattel_Front As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3ASattel_Front As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_3ASattel As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
