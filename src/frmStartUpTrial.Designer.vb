<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartUpTrial
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartUpTrial))
    Me.lblTitel = New System.Windows.Forms.Label
    Me.lblTrialInfo = New System.Windows.Forms.Label
    Me.Line1 = New System.Windows.Forms.Label
    Me.lblAblaufdatum = New System.Windows.Forms.Label
    Me.lblRestTestZeit = New System.Windows.Forms.Label
    Me.cmdBuy = New System.Windows.Forms.Button
    Me.cmdGoOnTrial = New System.Windows.Forms.Button
    Me.cmdGetDate = New System.Windows.Forms.Button
    Me.cmdActivationDateChanger = New System.Windows.Forms.Button
    Me.cmdKillDate = New System.Windows.Forms.Button
    Me.txtDate = New System.Windows.Forms.TextBox
    Me.RestZeitBar1 = New System.Windows.Forms.ProgressBar
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblTitel
    '
    Me.lblTitel.AutoSize = True
    Me.lblTitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTitel.Location = New System.Drawing.Point(95, 9)
    Me.lblTitel.Name = "lblTitel"
    Me.lblTitel.Size = New System.Drawing.Size(319, 31)
    Me.lblTitel.TabIndex = 0
    Me.lblTitel.Text = "Testversion-Erinnerung"
    '
    'lblTrialInfo
    '
    Me.lblTrialInfo.Location = New System.Drawing.Point(195, 69)
    Me.lblTrialInfo.Name = "lblTrialInfo"
    Me.lblTrialInfo.Size = New System.Drawing.Size(325, 103)
    Me.lblTrialInfo.TabIndex = 1
    Me.lblTrialInfo.Text = "Info"
    '
    'Line1
    '
    Me.Line1.AutoSize = True
    Me.Line1.Location = New System.Drawing.Point(13, 191)
    Me.Line1.Name = "Line1"
    Me.Line1.Size = New System.Drawing.Size(499, 13)
    Me.Line1.TabIndex = 2
    Me.Line1.Text = "__________________________________________________________________________________"
    '
    'lblAblaufdatum
    '
    Me.lblAblaufdatum.AutoSize = True
    Me.lblAblaufdatum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblAblaufdatum.Location = New System.Drawing.Point(12, 216)
    Me.lblAblaufdatum.Name = "lblAblaufdatum"
    Me.lblAblaufdatum.Size = New System.Drawing.Size(77, 13)
    Me.lblAblaufdatum.TabIndex = 3
    Me.lblAblaufdatum.Text = "Ablaufdatum"
    '
    'lblRestTestZeit
    '
    Me.lblRestTestZeit.AutoSize = True
    Me.lblRestTestZeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblRestTestZeit.Location = New System.Drawing.Point(12, 266)
    Me.lblRestTestZeit.Name = "lblRestTestZeit"
    Me.lblRestTestZeit.Size = New System.Drawing.Size(164, 13)
    Me.lblRestTestZeit.TabIndex = 4
    Me.lblRestTestZeit.Text = "Tage von Tage verbleibend"
    '
    'cmdBuy
    '
    Me.cmdBuy.Location = New System.Drawing.Point(424, 216)
    Me.cmdBuy.Name = "cmdBuy"
    Me.cmdBuy.Size = New System.Drawing.Size(88, 36)
    Me.cmdBuy.TabIndex = 5
    Me.cmdBuy.Text = "Bestellen und Aktivieren"
    Me.cmdBuy.UseVisualStyleBackColor = True
    '
    'cmdGoOnTrial
    '
    Me.cmdGoOnTrial.Location = New System.Drawing.Point(424, 260)
    Me.cmdGoOnTrial.Name = "cmdGoOnTrial"
    Me.cmdGoOnTrial.Size = New System.Drawing.Size(88, 25)
    Me.cmdGoOnTrial.TabIndex = 6
    Me.cmdGoOnTrial.Text = "Weiter..."
    Me.cmdGoOnTrial.UseVisualStyleBackColor = True
    '
    'cmdGetDate
    '
    Me.cmdGetDate.Location = New System.Drawing.Point(15, 178)
    Me.cmdGetDate.Name = "cmdGetDate"
    Me.cmdGetDate.Size = New System.Drawing.Size(75, 23)
    Me.cmdGetDate.TabIndex = 7
    Me.cmdGetDate.Text = "Get Date"
    Me.cmdGetDate.UseVisualStyleBackColor = True
    Me.cmdGetDate.Visible = False
    '
    'cmdActivationDateChanger
    '
    Me.cmdActivationDateChanger.Location = New System.Drawing.Point(101, 178)
    Me.cmdActivationDateChanger.Name = "cmdActivationDateChanger"
    Me.cmdActivationDateChanger.Size = New System.Drawing.Size(92, 23)
    Me.cmdActivationDateChanger.TabIndex = 8
    Me.cmdActivationDateChanger.Text = "Change Date"
    Me.cmdActivationDateChanger.UseVisualStyleBackColor = True
    Me.cmdActivationDateChanger.Visible = False
    '
    'cmdKillDate
    '
    Me.cmdKillDate.Location = New System.Drawing.Point(199, 178)
    Me.cmdKillDate.Name = "cmdKillDate"
    Me.cmdKillDate.Size = New System.Drawing.Size(75, 23)
    Me.cmdKillDate.TabIndex = 9
    Me.cmdKillDate.Text = "Kill Date"
    Me.cmdKillDate.UseVisualStyleBackColor = True
    Me.cmdKillDate.Visible = False
    '
    'txtDate
    '
    Me.txtDate.Location = New System.Drawing.Point(291, 180)
    Me.txtDate.Name = "txtDate"
    Me.txtDate.Size = New System.Drawing.Size(134, 20)
    Me.txtDate.TabIndex = 10
    Me.txtDate.Text = "Date"
    Me.txtDate.Visible = False
    '
    'RestZeitBar1
    '
    Me.RestZeitBar1.Location = New System.Drawing.Point(12, 241)
    Me.RestZeitBar1.Name = "RestZeitBar1"
    Me.RestZeitBar1.Size = New System.Drawing.Size(262, 11)
    Me.RestZeitBar1.TabIndex = 11
    Me.RestZeitBar1.Value = 100
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(22, 60)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(168, 112)
    Me.PictureBox1.TabIndex = 12
    Me.PictureBox1.TabStop = False
    '
    'frmStartUpTrial
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(520, 291)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.RestZeitBar1)
    Me.Controls.Add(Me.txtDate)
    Me.Controls.Add(Me.cmdKillDate)
    Me.Controls.Add(Me.cmdActivationDateChanger)
    Me.Controls.Add(Me.cmdGetDate)
    Me.Controls.Add(Me.cmdGoOnTrial)
    Me.Controls.Add(Me.cmdBuy)
    Me.Controls.Add(Me.lblRestTestZeit)
    Me.Controls.Add(Me.lblAblaufdatum)
    Me.Controls.Add(Me.Line1)
    Me.Controls.Add(Me.lblTrialInfo)
    Me.Controls.Add(Me.lblTitel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Name = "frmStartUpTrial"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Testversion-Erinnerung"
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblTitel As System.Windows.Forms.Label
  Friend WithEvents lblTrialInfo As System.Windows.Forms.Label
  Friend WithEvents Line1 As System.Windows.Forms.Label
  Friend WithEvents lblAblaufdatum As System.Windows.Forms.Label
  Friend WithEvents lblRestTestZeit As System.Windows.Forms.Label
  Friend WithEvents cmdBuy As System.Windows.Forms.Button
  Friend WithEvents cmdGoOnTrial As System.Windows.Forms.Button
  Friend WithEvents cmdGetDate As System.Windows.Forms.Button
  Friend WithEvents cmdActivationDateChanger As System.Windows.Forms.Button
  Friend WithEvents cmdKillDate As System.Windows.Forms.Button
  Friend WithEvents txtDate As System.Windows.Forms.TextBox
  Friend WithEvents RestZeitBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
