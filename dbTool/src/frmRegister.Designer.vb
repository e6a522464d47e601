<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.picIcon = New System.Windows.Forms.PictureBox
    Me.lblwebsite = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.prbDays = New System.Windows.Forms.ProgressBar
    Me.lblTrialDays = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.lblWebRegister = New System.Windows.Forms.Label
    Me.hpRegister = New System.Windows.Forms.HelpProvider
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.btnRegister = New System.Windows.Forms.Button
    Me.btnHelp = New System.Windows.Forms.Button
    Me.btnExit = New System.Windows.Forms.Button
    CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'picIcon
    '
    Me.picIcon.Image = My.Resources.Resources.Depr462
    Me.picIcon.Location = New System.Drawing.Point(94, 50)
    Me.picIcon.Name = "picIcon"
    Me.picIcon.Size = New System.Drawing.Size(37, 37)
    Me.picIcon.TabIndex = 4
    Me.picIcon.TabStop = False
    '
    'lblwebsite
    '
    Me.lblwebsite.AutoSize = True
    Me.lblwebsite.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblwebsite.ForeColor = System.Drawing.Color.Blue
    Me.lblwebsite.Location = New System.Drawing.Point(108, 90)
    Me.lblwebsite.Name = "lblwebsite"
    Me.lblwebsite.Size = New System.Drawing.Size(137, 13)
    Me.lblwebsite.TabIndex = 3
    Me.lblwebsite.Text = "www.sqlviewer.example"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.Color.Red
    Me.Label3.Location = New System.Drawing.Point(130, 59)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(129, 19)
    Me.Label3.TabIndex = 2
    Me.Label3.Text = "Lanranor"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.Navy
    Me.Label2.Location = New System.Drawing.Point(158, 39)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(22, 14)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "by"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.Navy
    Me.Label1.Location = New System.Drawing.Point(104, 13)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(145, 23)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "db Query Tool"
    '
    'prbDays
    '
    Me.prbDays.Location = New System.Drawing.Point(35, 154)
    Me.prbDays.Maximum = 30
    Me.prbDays.Name = "prbDays"
    Me.prbDays.Size = New System.Drawing.Size(310, 15)
    Me.prbDays.TabIndex = 1
    Me.prbDays.Value = 28
    '
    'lblTrialDays
    '
    Me.lblTrialDays.AutoSize = True
    Me.lblTrialDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTrialDays.ForeColor = System.Drawing.Color.Navy
    Me.lblTrialDays.Location = New System.Drawing.Point(92, 172)
    Me.lblTrialDays.Name = "lblTrialDays"
    Me.lblTrialDays.Size = New System.Drawing.Size(173, 13)
    Me.lblTrialDays.TabIndex = 2
    Me.lblTrialDays.Text = "Days left on your trial version"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.Navy
    Me.Label6.Location = New System.Drawing.Point(54, 194)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(136, 13)
    Me.Label6.TabIndex = 3
    Me.Label6.Text = "Register your copy at: "
    '
    'lblWebRegister
    '
    Me.lblWebRegister.AutoSize = True
    Me.lblWebRegister.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblWebRegister.ForeColor = System.Drawing.Color.Blue
    Me.lblWebRegister.Location = New System.Drawing.Point(184, 194)
    Me.lblWebRegister.Name = "lblWebRegister"
    Me.lblWebRegister.Size = New System.Drawing.Size(137, 13)
    Me.lblWebRegister.TabIndex = 4
    Me.lblWebRegister.Text = "www.sqlviewer.example"
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.White
    Me.Panel1.Controls.Add(Me.lblwebsite)
    Me.Panel1.Controls.Add(Me.picIcon)
    Me.Panel1.Controls.Add(Me.Label1)
    Me.Panel1.Controls.Add(Me.Label2)
    Me.Panel1.Controls.Add(Me.Label3)
    Me.Panel1.Location = New System.Drawing.Point(12, 12)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(355, 122)
    Me.Panel1.TabIndex = 8
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.btnRegister)
    Me.GroupBox1.Controls.Add(Me.btnHelp)
    Me.GroupBox1.Controls.Add(Me.btnExit)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 215)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(355, 39)
    Me.GroupBox1.TabIndex = 10
    Me.GroupBox1.TabStop = False
    '
    'btnRegister
    '
    Me.btnRegister.Location = New System.Drawing.Point(117, 11)
    Me.btnRegister.Name = "btnRegister"
    Me.btnRegister.Size = New System.Drawing.Size(125, 23)
    Me.btnRegister.TabIndex = 6
    Me.btnRegister.Text = "&Buy on Line"
    Me.btnRegister.UseVisualStyleBackColor = True
    '
    'btnHelp
    '
    Me.btnHelp.Location = New System.Drawing.Point(12, 11)
    Me.btnHelp.Name = "btnHelp"
    Me.btnHelp.Size = New System.Drawing.Size(75, 23)
    Me.btnHelp.TabIndex = 5
    Me.btnHelp.Text = "&Help"
    Me.btnHelp.UseVisualStyleBackColor = True
    '
    'btnExit
    '
    Me.btnExit.Location = New System.Drawing.Point(270, 11)
    Me.btnExit.Name = "btnExit"
    Me.btnExit.Size = New System.Drawing.Size(74, 23)
    Me.btnExit.TabIndex = 7
    Me.btnExit.Text = "&Close"
    Me.btnExit.UseVisualStyleBackColor = True
    '
    'frmRegister
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(379, 266)
    Me.ControlBox = False
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.lblWebRegister)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.lblTrialDays)
    Me.Controls.Add(Me.prbDays)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Name = "frmRegister"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.TopMost = True
    CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblwebsite As System.Windows.Forms.Label
    Friend WithEvents prbDays As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTrialDays As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblWebRegister As System.Windows.Forms.Label
    Friend WithEvents hpRegister As System.Windows.Forms.HelpProvider
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button

End Class
