<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgStartup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgStartup))
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.pnlWarning = New System.Windows.Forms.Panel()
        Me.grpMyCall = New System.Windows.Forms.GroupBox()
        Me.txtMyCall = New System.Windows.Forms.TextBox()
        Me.pnlWarning.SuspendLayout()
        Me.grpMyCall.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.SystemColors.Control
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExit.Location = New System.Drawing.Point(158, 112)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExit.Size = New System.Drawing.Size(140, 32)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "Exit Program"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Location = New System.Drawing.Point(158, 81)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSave.Size = New System.Drawing.Size(140, 32)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save Changes"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'lblMessage
        '
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(9, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(262, 39)
        Me.lblMessage.TabIndex = 23
        Me.lblMessage.Text = "You must enter your callsign before you can proceed."
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlWarning
        '
        Me.pnlWarning.BackColor = System.Drawing.Color.Yellow
        Me.pnlWarning.Controls.Add(Me.lblMessage)
        Me.pnlWarning.Location = New System.Drawing.Point(12, 12)
        Me.pnlWarning.Name = "pnlWarning"
        Me.pnlWarning.Size = New System.Drawing.Size(286, 63)
        Me.pnlWarning.TabIndex = 24
        '
        'grpMyCall
        '
        Me.grpMyCall.BackColor = System.Drawing.Color.Silver
        Me.grpMyCall.Controls.Add(Me.txtMyCall)
        Me.grpMyCall.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMyCall.ForeColor = System.Drawing.Color.RoyalBlue
        Me.grpMyCall.Location = New System.Drawing.Point(12, 81)
        Me.grpMyCall.Name = "grpMyCall"
        Me.grpMyCall.Size = New System.Drawing.Size(140, 63)
        Me.grpMyCall.TabIndex = 25
        Me.grpMyCall.TabStop = False
        Me.grpMyCall.Text = "MyCall"
        '
        'txtMyCall
        '
        Me.txtMyCall.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMyCall.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMyCall.Location = New System.Drawing.Point(22, 22)
        Me.txtMyCall.Name = "txtMyCall"
        Me.txtMyCall.Size = New System.Drawing.Size(97, 26)
        Me.txtMyCall.TabIndex = 1
        Me.txtMyCall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dlgStartup
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(306, 156)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpMyCall)
        Me.Controls.Add(Me.pnlWarning)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgStartup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "N0CALL MorseKeyer6k Startup"
        Me.TopMost = True
        Me.pnlWarning.ResumeLayout(False)
        Me.grpMyCall.ResumeLayout(False)
        Me.grpMyCall.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btnExit As System.Windows.Forms.Button
    Public WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents pnlWarning As System.Windows.Forms.Panel
    Friend WithEvents grpMyCall As System.Windows.Forms.GroupBox
    Friend WithEvents txtMyCall As System.Windows.Forms.TextBox
End Class
