Option Strict On
Imports System
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports PdfSharp
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region " Windows Form-Designer generierter Code "

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Achslast))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuRecent5 = New System.Windows.Forms.ToolStripMenuItem
        Me.NeuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.ÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SchliessenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.SpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SpeichernUnterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlleSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.DruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlsPDFExportierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuRecent = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRecent4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EinstellungenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ÜberAchslastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseButton = New System.Windows.Forms.Button
        Me.RegisterKarte = New System.Windows.Forms.TabControl
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument2ANormal = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2ALBW = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AUnterfalt = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AHeckkran = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AKuehl = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AFrontkran = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AKuehlSELLAVIO = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AKuehlUnterfalt = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AFrontUnterfalt = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2AFrontSELLAVIO = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2ASattel = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument2ASattelFront = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3ANormal = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AUnterfalt = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3ALBW = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AHeckkran = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AKuehl = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AFrontkran = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AKuehlSELLAVIO = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AKuehlUnterfalt = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AFrontSELLAVIO = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3AFrontUnterfalt = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3ASattel = New System.Drawing.Printing.PrintDocument
        Me.PrintDocument3ASattelFront = New System.Drawing.Printing.PrintDocument
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecent5, Me.EinstellungenToolStripMenuItem, Me.ToolStripMenuItem5})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuRecent5
        '
        Me.mnuRecent5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeuToolStripMenuItem, Me.ToolStripMenuItem3, Me.ÖffnenToolStripMenuItem, Me.SchliessenToolStripMenuItem, Me.ToolStripMenuItem4, Me.SpeichernToolStripMenuItem, Me.SpeichernUnterToolStripMenuItem, Me.AlleSpeichernToolStripMenuItem, Me.ToolStripMenuItem1, Me.DruckenToolStripMenuItem, Me.AlsPDFExportierenToolStripMenuItem, Me.ToolStripSeparator6, Me.mnuRecent, Me.mnuRecent2, Me.mnuRecent3, Me.mnuRecent4, Me.ToolStripMenuItem2, Me.BeendenToolStripMenuItem})
        Me.mnuRecent5.Name = "mnuRecent5"
        Me.mnuRecent5.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuRecent5.Size = New System.Drawing.Size(44, 20)
        Me.mnuRecent5.Text = "&Datei"
        '
        'NeuToolStripMenuItem
        '
        Me.NeuToolStripMenuItem.Image = CType(resources.GetObject("NeuToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NeuToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.NeuToolStripMenuItem.Name = "NeuToolStripMenuItem"
        Me.NeuToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NeuToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.NeuToolStripMenuItem.Text = "&Neues Projekt..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(183, 6)
        '
        'ÖffnenToolStripMenuItem
        '
        Me.ÖffnenToolStripMenuItem.Image = CType(resources.GetObject("ÖffnenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ÖffnenToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ÖffnenToolStripMenuItem.Name = "ÖffnenToolStripMenuItem"
        Me.ÖffnenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.ÖffnenToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ÖffnenToolStripMenuItem.Text = "Ö&ffnen..."
        '
        'SchliessenToolStripMenuItem
        '
        Me.SchliessenToolStripMenuItem.Enabled = False
        Me.SchliessenToolStripMenuItem.Name = "SchliessenToolStripMenuItem"
        Me.SchliessenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.SchliessenToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SchliessenToolStripMenuItem.Text = "S&chliessen"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(183, 6)
        '
        'SpeichernToolStripMenuItem
        '
        Me.SpeichernToolStripMenuItem.Enabled = False
        Me.SpeichernToolStripMenuItem.Image = CType(resources.GetObject("SpeichernToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SpeichernToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SpeichernToolStripMenuItem.Name = "SpeichernToolStripMenuItem"
        Me.SpeichernToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SpeichernToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SpeichernToolStripMenuItem.Text = "&Speichern"
        '
        'SpeichernUnterToolStripMenuItem
        '
        Me.SpeichernUnterToolStripMenuItem.Enabled = False
        Me.SpeichernUnterToolStripMenuItem.Name = "SpeichernUnterToolStripMenuItem"
        Me.SpeichernUnterToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SpeichernUnterToolStripMenuItem.Text = "Speichern unter..."
        '
        'AlleSpeichernToolStripMenuItem
        '
        Me.AlleSpeichernToolStripMenuItem.Enabled = False
        Me.AlleSpeichernToolStripMenuItem.Image = CType(resources.GetObject("AlleSpeichernToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AlleSpeichernToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AlleSpeichernToolStripMenuItem.Name = "AlleSpeichernToolStripMenuItem"
        Me.AlleSpeichernToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AlleSpeichernToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AlleSpeichernToolStripMenuItem.Text = "&Alle speichern..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(183, 6)
        '
        'DruckenToolStripMenuItem
        '
        Me.DruckenToolStripMenuItem.Enabled = False
        Me.DruckenToolStripMenuItem.Image = CType(resources.GetObject("DruckenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DruckenToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DruckenToolStripMenuItem.Name = "DruckenToolStripMenuItem"
        Me.DruckenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.DruckenToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.DruckenToolStripMenuItem.Text = "&Drucken..."
        '
        'AlsPDFExportierenToolStripMenuItem
        '
        Me.AlsPDFExportierenToolStripMenuItem.Enabled = False
        Me.AlsPDFExportierenToolStripMenuItem.Image = CType(resources.GetObject("AlsPDFExportierenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AlsPDFExportierenToolStripMenuItem.Name = "AlsPDFExportierenToolStripMenuItem"
        Me.AlsPDFExportierenToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AlsPDFExportierenToolStripMenuItem.Text = "Als PDF exportieren..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(183, 6)
        '
        'mnuRecent
        '
        Me.mnuRecent.MergeIndex = 1
        Me.mnuRecent.Name = "mnuRecent"
        Me.mnuRecent.Size = New System.Drawing.Size(186, 22)
        Me.mnuRecent.Tag = ""
        '
        'mnuRecent2
        '
        Me.mnuRecent2.MergeIndex = 2
        Me.mnuRecent2.Name = "mnuRecent2"
        Me.mnuRecent2.Size = New System.Drawing.Size(186, 22)
        Me.mnuRecent2.Tag = ""
        '
        'mnuRecent3
        '
        Me.mnuRecent3.MergeIndex = 3
        Me.mnuRecent3.Name = "mnuRecent3"
        Me.mnuRecent3.Size = New System.Drawing.Size(186, 22)
        '
        'mnuRecent4
        '
        Me.mnuRecent4.MergeIndex = 4
        Me.mnuRecent4.Name = "mnuRecent4"
        Me.mnuRecent4.Size = New System.Drawing.Size(186, 22)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(183, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Image = CType(resources.GetObject("BeendenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.BeendenToolStripMenuItem.Text = "B&eenden"
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EinstellungenToolStripMenuItem1})
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.EinstellungenToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.EinstellungenToolStripMenuItem.Text = "E&xtras"
        '
        'EinstellungenToolStripMenuItem1
        '
        Me.EinstellungenToolStripMenuItem1.Image = CType(resources.GetObject("EinstellungenToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.EinstellungenToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EinstellungenToolStripMenuItem1.Name = "EinstellungenToolStripMenuItem1"
        Me.EinstellungenToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.EinstellungenToolStripMenuItem1.Size = New System.Drawing.Size(182, 22)
        Me.EinstellungenToolStripMenuItem1.Text = "Einstell&ungen..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÜberAchslastToolStripMenuItem})
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(40, 20)
        Me.ToolStripMenuItem5.Text = "&Hilfe"
        '
        'ÜberAchslastToolStripMenuItem
        '
        Me.ÜberAchslastToolStripMenuItem.Image = CType(resources.GetObject("ÜberAchslastToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ÜberAchslastToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ÜberAchslastToolStripMenuItem.Name = "ÜberAchslastToolStripMenuItem"
        Me.ÜberAchslastToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ÜberAchslastToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.ÜberAchslastToolStripMenuItem.Text = "&Info..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripSeparator3, Me.ToolStripButton4, Me.ToolStripSeparator5, Me.ToolStripButton5, Me.ToolStripSeparator1, Me.ToolStripButton2, Me.ToolStripSeparator4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1016, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(94, 22)
        Me.ToolStripButton1.Text = "Neues Projekt"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(59, 22)
        Me.ToolStripButton3.Text = "Öffnen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.Enabled = False
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(75, 22)
        Me.ToolStripButton4.Text = "Speichern"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.Enabled = False
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(93, 22)
        Me.ToolStripButton5.Text = "Alle speichern"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(90, 22)
        Me.ToolStripButton2.Text = "Einstellungen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.BackgroundImage = CType(resources.GetObject("CloseButton.BackgroundImage"), System.Drawing.Image)
        Me.CloseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CloseButton.Location = New System.Drawing.Point(991, 54)
        Me.CloseButton.Margin = New System.Windows.Forms.Padding(0)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(18, 18)
        Me.CloseButton.TabIndex = 0
        Me.CloseButton.TabStop = False
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Visible = False
        '
        'RegisterKarte
        '
        Me.RegisterKarte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RegisterKarte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RegisterKarte.ItemSize = New System.Drawing.Size(150, 18)
        Me.RegisterKarte.Location = New System.Drawing.Point(0, 0)
        Me.RegisterKarte.Multiline = True
        Me.RegisterKarte.Name = "RegisterKarte"
        Me.RegisterKarte.Padding = New System.Drawing.Point(3, 3)
        Me.RegisterKarte.SelectedIndex = 0
        Me.RegisterKarte.ShowToolTips = True
        Me.RegisterKarte.Size = New System.Drawing.Size(1011, 688)
        Me.RegisterKarte.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.RegisterKarte.TabIndex = 1
        Me.RegisterKarte.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Panel1.Controls.Add(Me.RegisterKarte)
        Me.Panel1.Location = New System.Drawing.Point(3, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1011, 687)
        Me.Panel1.TabIndex = 5
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "AXLE-LOAD (*.axl)|*.axl"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = DATEI_ENDUNG
        Me.SaveFileDialog1.Filter = "AXLE-LOAD (*.axl)|*.axl"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument2ANormal
        '
        '
        'PrintDocument2ALBW
        '
        '
        'PrintDocument2AUnterfalt
        '
        '
        'PrintDocument2AHeckkran
        '
        '
        'PrintDocument2AKuehl
        '
        '
        'PrintDocument2AFrontkran
        '
        '
        'PrintDocument2AKuehlSELLAVIO
        '
        '
        'PrintDocument2AKuehlUnterfalt
        '
        '
        'PrintDocument2AFrontUnterfalt
        '
        '
        'PrintDocument2AFrontSELLAVIO
        '
        '
        'PrintDocument2ASattel
        '
        '
        'PrintDocument2ASattelFront
        '
        '
        'PrintDocument3ANormal
        '
        '
        'PrintDocument3AUnterfalt
        '
        '
        'PrintDocument3ALBW
        '
        '
        'PrintDocument3AHeckkran
        '
        '
        'PrintDocument3AKuehl
        '
        '
        'PrintDocument3AFrontkran
        '
        '
        'PrintDocument3AKuehlSELLAVIO
        '
        '
        'PrintDocument3AKuehlUnterfalt
        '
        '
        'PrintDocument3AFrontSELLAVIO
        '
        '
        'PrintDocument3AFrontUnterfalt
        '
        '
        'PrintDocument3ASattel
        '
        '
        'PrintDocument3ASattelFront
        '
        '
        'Achslast
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(1016, 741)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Achslast"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Achslastberechnung"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
