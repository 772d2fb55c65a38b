<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOptions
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
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents chkAlwaysOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Public WithEvents btnDiscard As System.Windows.Forms.Button
    Public WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents grpMyCall As System.Windows.Forms.GroupBox
    Friend WithEvents txtMyCall As System.Windows.Forms.TextBox
    Friend WithEvents grpRepeatDelay As System.Windows.Forms.GroupBox
    Friend WithEvents lblRepeatDelay As System.Windows.Forms.Label
    Friend WithEvents udRepeatDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpPortA As System.Windows.Forms.GroupBox
    Friend WithEvents cboInputPort As System.Windows.Forms.ComboBox
    Friend WithEvents chkRepeat As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoconnect As System.Windows.Forms.CheckBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgOptions))
        Me.chkAlwaysOnTop = New System.Windows.Forms.CheckBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.chkRepeat = New System.Windows.Forms.CheckBox()
        Me.btnDiscard = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.grpMyCall = New System.Windows.Forms.GroupBox()
        Me.txtMyCall = New System.Windows.Forms.TextBox()
        Me.grpRepeatDelay = New System.Windows.Forms.GroupBox()
        Me.lblRepeatDelay = New System.Windows.Forms.Label()
        Me.udRepeatDelay = New System.Windows.Forms.NumericUpDown()
        Me.grpPortA = New System.Windows.Forms.GroupBox()
        Me.cboInputPort = New System.Windows.Forms.ComboBox()
        Me.chkAutoconnect = New System.Windows.Forms.CheckBox()
        Me.grpOptions.SuspendLayout()
        Me.grpMyCall.SuspendLayout()
        Me.grpRepeatDelay.SuspendLayout()
        CType(Me.udRepeatDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPortA.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkAlwaysOnTop
        '
        Me.chkAlwaysOnTop.AutoSize = True
        Me.chkAlwaysOnTop.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkAlwaysOnTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAlwaysOnTop.Location = New System.Drawing.Point(18, 25)
        Me.chkAlwaysOnTop.Name = "chkAlwaysOnTop"
        Me.chkAlwaysOnTop.Size = New System.Drawing.Size(126, 22)
        Me.chkAlwaysOnTop.TabIndex = 8
        Me.chkAlwaysOnTop.Text = "Always on Top"
        '
        'grpOptions
        '
        Me.grpOptions.BackColor = System.Drawing.Color.Silver
        Me.grpOptions.Controls.Add(Me.chkAutoconnect)
        Me.grpOptions.Controls.Add(Me.chkAlwaysOnTop)
        Me.grpOptions.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.grpOptions.ForeColor = System.Drawing.Color.RoyalBlue
        Me.grpOptions.Location = New System.Drawing.Point(11, 90)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(348, 63)
        Me.grpOptions.TabIndex = 19
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'chkRepeat
        '
        Me.chkRepeat.AutoSize = True
        Me.chkRepeat.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkRepeat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRepeat.Location = New System.Drawing.Point(20, 28)
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(131, 22)
        Me.chkRepeat.TabIndex = 9
        Me.chkRepeat.Text = "Enable Repeat"
        '
        'btnDiscard
        '
        Me.btnDiscard.BackColor = System.Drawing.SystemColors.Control
        Me.btnDiscard.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDiscard.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnDiscard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDiscard.Location = New System.Drawing.Point(189, 228)
        Me.btnDiscard.Name = "btnDiscard"
        Me.btnDiscard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDiscard.Size = New System.Drawing.Size(170, 36)
        Me.btnDiscard.TabIndex = 14
        Me.btnDiscard.Text = "Discard Changes"
        Me.btnDiscard.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSave.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(11, 228)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSave.Size = New System.Drawing.Size(170, 36)
        Me.btnSave.TabIndex = 13
        Me.btnSave.Text = "Save Changes"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'grpMyCall
        '
        Me.grpMyCall.BackColor = System.Drawing.Color.Silver
        Me.grpMyCall.Controls.Add(Me.txtMyCall)
        Me.grpMyCall.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.grpMyCall.ForeColor = System.Drawing.Color.RoyalBlue
        Me.grpMyCall.Location = New System.Drawing.Point(12, 12)
        Me.grpMyCall.Name = "grpMyCall"
        Me.grpMyCall.Size = New System.Drawing.Size(170, 72)
        Me.grpMyCall.TabIndex = 23
        Me.grpMyCall.TabStop = False
        Me.grpMyCall.Text = "My Call"
        '
        'txtMyCall
        '
        Me.txtMyCall.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMyCall.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMyCall.Location = New System.Drawing.Point(37, 27)
        Me.txtMyCall.Name = "txtMyCall"
        Me.txtMyCall.Size = New System.Drawing.Size(97, 26)
        Me.txtMyCall.TabIndex = 6
        Me.txtMyCall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpRepeatDelay
        '
        Me.grpRepeatDelay.BackColor = System.Drawing.Color.Silver
        Me.grpRepeatDelay.Controls.Add(Me.chkRepeat)
        Me.grpRepeatDelay.Controls.Add(Me.lblRepeatDelay)
        Me.grpRepeatDelay.Controls.Add(Me.udRepeatDelay)
        Me.grpRepeatDelay.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.grpRepeatDelay.ForeColor = System.Drawing.Color.RoyalBlue
        Me.grpRepeatDelay.Location = New System.Drawing.Point(11, 159)
        Me.grpRepeatDelay.Name = "grpRepeatDelay"
        Me.grpRepeatDelay.Size = New System.Drawing.Size(348, 63)
        Me.grpRepeatDelay.TabIndex = 24
        Me.grpRepeatDelay.TabStop = False
        Me.grpRepeatDelay.Text = "Repeat Delay"
        '
        'lblRepeatDelay
        '
        Me.lblRepeatDelay.AutoSize = True
        Me.lblRepeatDelay.ForeColor = System.Drawing.Color.Black
        Me.lblRepeatDelay.Location = New System.Drawing.Point(255, 28)
        Me.lblRepeatDelay.Name = "lblRepeatDelay"
        Me.lblRepeatDelay.Size = New System.Drawing.Size(70, 18)
        Me.lblRepeatDelay.TabIndex = 1
        Me.lblRepeatDelay.Text = "Seconds"
        '
        'udRepeatDelay
        '
        Me.udRepeatDelay.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.udRepeatDelay.Location = New System.Drawing.Point(206, 26)
        Me.udRepeatDelay.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.udRepeatDelay.Name = "udRepeatDelay"
        Me.udRepeatDelay.Size = New System.Drawing.Size(42, 26)
        Me.udRepeatDelay.TabIndex = 7
        '
        'grpPortA
        '
        Me.grpPortA.BackColor = System.Drawing.Color.Silver
        Me.grpPortA.Controls.Add(Me.cboInputPort)
        Me.grpPortA.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.grpPortA.ForeColor = System.Drawing.Color.RoyalBlue
        Me.grpPortA.Location = New System.Drawing.Point(189, 12)
        Me.grpPortA.Name = "grpPortA"
        Me.grpPortA.Size = New System.Drawing.Size(170, 72)
        Me.grpPortA.TabIndex = 25
        Me.grpPortA.TabStop = False
        Me.grpPortA.Text = "Input Port"
        '
        'cboInputPort
        '
        Me.cboInputPort.BackColor = System.Drawing.SystemColors.Control
        Me.cboInputPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInputPort.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.cboInputPort.FormattingEnabled = True
        Me.cboInputPort.Location = New System.Drawing.Point(44, 26)
        Me.cboInputPort.Name = "cboInputPort"
        Me.cboInputPort.Size = New System.Drawing.Size(82, 26)
        Me.cboInputPort.TabIndex = 1
        '
        'chkAutoconnect
        '
        Me.chkAutoconnect.AutoSize = True
        Me.chkAutoconnect.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.chkAutoconnect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoconnect.Location = New System.Drawing.Point(178, 25)
        Me.chkAutoconnect.Name = "chkAutoconnect"
        Me.chkAutoconnect.Size = New System.Drawing.Size(113, 22)
        Me.chkAutoconnect.TabIndex = 9
        Me.chkAutoconnect.Text = "Autoconnect"
        '
        'dlgOptions
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(371, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpPortA)
        Me.Controls.Add(Me.grpRepeatDelay)
        Me.Controls.Add(Me.grpMyCall)
        Me.Controls.Add(Me.btnDiscard)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.grpOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOptions"
        Me.Text = "FENVEVIK MorseKeyerEL - Program Settings & Options"
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        Me.grpMyCall.ResumeLayout(False)
        Me.grpMyCall.PerformLayout()
        Me.grpRepeatDelay.ResumeLayout(False)
        Me.grpRepeatDelay.PerformLayout()
        CType(Me.udRepeatDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPortA.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
