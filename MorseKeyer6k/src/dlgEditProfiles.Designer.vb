<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgEditProfiles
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
    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgEditProfiles))
        Me.grpMessages = New System.Windows.Forms.GroupBox()
        Me.chkDefaultSpeed = New System.Windows.Forms.CheckBox()
        Me.btnDeleteProfile = New System.Windows.Forms.Button()
        Me.udSpeed = New System.Windows.Forms.NumericUpDown()
        Me.btnDiscardChanges = New System.Windows.Forms.Button()
        Me.btnMessage12 = New System.Windows.Forms.Button()
        Me.btnSaveProfile = New System.Windows.Forms.Button()
        Me.btnMessage11 = New System.Windows.Forms.Button()
        Me.rtbMessage = New System.Windows.Forms.RichTextBox()
        Me.btnMessage10 = New System.Windows.Forms.Button()
        Me.btnMessage09 = New System.Windows.Forms.Button()
        Me.btnMessage08 = New System.Windows.Forms.Button()
        Me.btnMessage07 = New System.Windows.Forms.Button()
        Me.btnMessage06 = New System.Windows.Forms.Button()
        Me.btnMessage05 = New System.Windows.Forms.Button()
        Me.btnMessage04 = New System.Windows.Forms.Button()
        Me.btnMessage03 = New System.Windows.Forms.Button()
        Me.btnMessage02 = New System.Windows.Forms.Button()
        Me.btnMessage01 = New System.Windows.Forms.Button()
        Me.lblWAVfile = New System.Windows.Forms.Label()
        Me.lblButtonLabel = New System.Windows.Forms.Label()
        Me.txtButtonLabel = New System.Windows.Forms.TextBox()
        Me.btnExitProfileEditor = New System.Windows.Forms.Button()
        Me.txtProfileName = New System.Windows.Forms.TextBox()
        Me.cboSelectProfile = New System.Windows.Forms.ComboBox()
        Me.lblProfileName = New System.Windows.Forms.Label()
        Me.lblSelectProfile = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgWAVfile = New System.Windows.Forms.OpenFileDialog()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.grpMessages.SuspendLayout()
        CType(Me.udSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpMessages
        '
        Me.grpMessages.Controls.Add(Me.pnlButtons)
        Me.grpMessages.Controls.Add(Me.chkDefaultSpeed)
        Me.grpMessages.Controls.Add(Me.btnDeleteProfile)
        Me.grpMessages.Controls.Add(Me.udSpeed)
        Me.grpMessages.Controls.Add(Me.btnDiscardChanges)
        Me.grpMessages.Controls.Add(Me.btnSaveProfile)
        Me.grpMessages.Controls.Add(Me.rtbMessage)
        Me.grpMessages.Controls.Add(Me.lblWAVfile)
        Me.grpMessages.Controls.Add(Me.lblButtonLabel)
        Me.grpMessages.Controls.Add(Me.txtButtonLabel)
        Me.grpMessages.Location = New System.Drawing.Point(12, 93)
        Me.grpMessages.Name = "grpMessages"
        Me.grpMessages.Size = New System.Drawing.Size(508, 303)
        Me.grpMessages.TabIndex = 98
        Me.grpMessages.TabStop = False
        '
        'chkDefaultSpeed
        '
        Me.chkDefaultSpeed.AutoSize = True
        Me.chkDefaultSpeed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDefaultSpeed.Location = New System.Drawing.Point(315, 93)
        Me.chkDefaultSpeed.Name = "chkDefaultSpeed"
        Me.chkDefaultSpeed.Size = New System.Drawing.Size(127, 22)
        Me.chkDefaultSpeed.TabIndex = 101
        Me.chkDefaultSpeed.TabStop = False
        Me.chkDefaultSpeed.Text = "Default Speed"
        Me.chkDefaultSpeed.UseVisualStyleBackColor = True
        '
        'btnDeleteProfile
        '
        Me.btnDeleteProfile.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeleteProfile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDeleteProfile.Location = New System.Drawing.Point(334, 259)
        Me.btnDeleteProfile.Name = "btnDeleteProfile"
        Me.btnDeleteProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDeleteProfile.Size = New System.Drawing.Size(160, 30)
        Me.btnDeleteProfile.TabIndex = 97
        Me.btnDeleteProfile.TabStop = False
        Me.btnDeleteProfile.Text = "Delete Profile"
        Me.btnDeleteProfile.UseVisualStyleBackColor = False
        '
        'udSpeed
        '
        Me.udSpeed.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udSpeed.Location = New System.Drawing.Point(448, 89)
        Me.udSpeed.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.udSpeed.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.udSpeed.Name = "udSpeed"
        Me.udSpeed.Size = New System.Drawing.Size(46, 26)
        Me.udSpeed.TabIndex = 100
        Me.udSpeed.TabStop = False
        Me.udSpeed.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'btnDiscardChanges
        '
        Me.btnDiscardChanges.BackColor = System.Drawing.SystemColors.Control
        Me.btnDiscardChanges.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDiscardChanges.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDiscardChanges.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDiscardChanges.Location = New System.Drawing.Point(174, 259)
        Me.btnDiscardChanges.Name = "btnDiscardChanges"
        Me.btnDiscardChanges.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDiscardChanges.Size = New System.Drawing.Size(160, 30)
        Me.btnDiscardChanges.TabIndex = 95
        Me.btnDiscardChanges.TabStop = False
        Me.btnDiscardChanges.Text = "Discard Changes"
        Me.btnDiscardChanges.UseVisualStyleBackColor = False
        '
        'btnMessage12
        '
        Me.btnMessage12.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage12.Location = New System.Drawing.Point(404, 28)
        Me.btnMessage12.Name = "btnMessage12"
        Me.btnMessage12.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage12.TabIndex = 109
        Me.btnMessage12.TabStop = False
        Me.btnMessage12.Text = "Msg #12"
        Me.btnMessage12.UseVisualStyleBackColor = False
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSaveProfile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSaveProfile.Location = New System.Drawing.Point(13, 259)
        Me.btnSaveProfile.Name = "btnSaveProfile"
        Me.btnSaveProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSaveProfile.Size = New System.Drawing.Size(160, 30)
        Me.btnSaveProfile.TabIndex = 4
        Me.btnSaveProfile.Text = "Save Changes"
        Me.btnSaveProfile.UseVisualStyleBackColor = False
        '
        'btnMessage11
        '
        Me.btnMessage11.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage11.Location = New System.Drawing.Point(324, 28)
        Me.btnMessage11.Name = "btnMessage11"
        Me.btnMessage11.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage11.TabIndex = 108
        Me.btnMessage11.TabStop = False
        Me.btnMessage11.Text = "Msg #11"
        Me.btnMessage11.UseVisualStyleBackColor = False
        '
        'rtbMessage
        '
        Me.rtbMessage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbMessage.Location = New System.Drawing.Point(14, 143)
        Me.rtbMessage.Name = "rtbMessage"
        Me.rtbMessage.Size = New System.Drawing.Size(480, 110)
        Me.rtbMessage.TabIndex = 3
        Me.rtbMessage.Text = ""
        '
        'btnMessage10
        '
        Me.btnMessage10.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage10.Location = New System.Drawing.Point(244, 28)
        Me.btnMessage10.Name = "btnMessage10"
        Me.btnMessage10.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage10.TabIndex = 106
        Me.btnMessage10.TabStop = False
        Me.btnMessage10.Text = "Msg #10"
        Me.btnMessage10.UseVisualStyleBackColor = False
        '
        'btnMessage09
        '
        Me.btnMessage09.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage09.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage09.Location = New System.Drawing.Point(164, 28)
        Me.btnMessage09.Name = "btnMessage09"
        Me.btnMessage09.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage09.TabIndex = 105
        Me.btnMessage09.TabStop = False
        Me.btnMessage09.Text = "Msg #9"
        Me.btnMessage09.UseVisualStyleBackColor = False
        '
        'btnMessage08
        '
        Me.btnMessage08.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage08.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage08.Location = New System.Drawing.Point(84, 28)
        Me.btnMessage08.Name = "btnMessage08"
        Me.btnMessage08.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage08.TabIndex = 104
        Me.btnMessage08.TabStop = False
        Me.btnMessage08.Text = "Msg #8"
        Me.btnMessage08.UseVisualStyleBackColor = False
        '
        'btnMessage07
        '
        Me.btnMessage07.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage07.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage07.Location = New System.Drawing.Point(4, 28)
        Me.btnMessage07.Name = "btnMessage07"
        Me.btnMessage07.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage07.TabIndex = 103
        Me.btnMessage07.TabStop = False
        Me.btnMessage07.Text = "Msg #7"
        Me.btnMessage07.UseVisualStyleBackColor = False
        '
        'btnMessage06
        '
        Me.btnMessage06.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage06.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage06.Location = New System.Drawing.Point(404, 4)
        Me.btnMessage06.Name = "btnMessage06"
        Me.btnMessage06.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage06.TabIndex = 102
        Me.btnMessage06.TabStop = False
        Me.btnMessage06.Text = "Msg #6"
        Me.btnMessage06.UseVisualStyleBackColor = False
        '
        'btnMessage05
        '
        Me.btnMessage05.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage05.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage05.Location = New System.Drawing.Point(324, 4)
        Me.btnMessage05.Name = "btnMessage05"
        Me.btnMessage05.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage05.TabIndex = 101
        Me.btnMessage05.TabStop = False
        Me.btnMessage05.Text = "Msg #5"
        Me.btnMessage05.UseVisualStyleBackColor = False
        '
        'btnMessage04
        '
        Me.btnMessage04.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage04.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage04.Location = New System.Drawing.Point(244, 4)
        Me.btnMessage04.Name = "btnMessage04"
        Me.btnMessage04.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage04.TabIndex = 100
        Me.btnMessage04.TabStop = False
        Me.btnMessage04.Text = "Msg #4"
        Me.btnMessage04.UseVisualStyleBackColor = False
        '
        'btnMessage03
        '
        Me.btnMessage03.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage03.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage03.Location = New System.Drawing.Point(164, 4)
        Me.btnMessage03.Name = "btnMessage03"
        Me.btnMessage03.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage03.TabIndex = 99
        Me.btnMessage03.TabStop = False
        Me.btnMessage03.Text = "Msg #3"
        Me.btnMessage03.UseVisualStyleBackColor = False
        '
        'btnMessage02
        '
        Me.btnMessage02.BackColor = System.Drawing.SystemColors.Control
        Me.btnMessage02.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage02.Location = New System.Drawing.Point(84, 4)
        Me.btnMessage02.Name = "btnMessage02"
        Me.btnMessage02.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage02.TabIndex = 98
        Me.btnMessage02.TabStop = False
        Me.btnMessage02.Text = "Msg #2"
        Me.btnMessage02.UseVisualStyleBackColor = False
        '
        'btnMessage01
        '
        Me.btnMessage01.BackColor = System.Drawing.Color.LightBlue
        Me.btnMessage01.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage01.Location = New System.Drawing.Point(4, 4)
        Me.btnMessage01.Name = "btnMessage01"
        Me.btnMessage01.Size = New System.Drawing.Size(80, 24)
        Me.btnMessage01.TabIndex = 97
        Me.btnMessage01.TabStop = False
        Me.btnMessage01.Text = "Msg #1"
        Me.btnMessage01.UseVisualStyleBackColor = False
        '
        'lblWAVfile
        '
        Me.lblWAVfile.BackColor = System.Drawing.Color.Transparent
        Me.lblWAVfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWAVfile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWAVfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWAVfile.Location = New System.Drawing.Point(11, 123)
        Me.lblWAVfile.Name = "lblWAVfile"
        Me.lblWAVfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWAVfile.Size = New System.Drawing.Size(84, 17)
        Me.lblWAVfile.TabIndex = 94
        Me.lblWAVfile.Text = "Message"
        '
        'lblButtonLabel
        '
        Me.lblButtonLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblButtonLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblButtonLabel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblButtonLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblButtonLabel.Location = New System.Drawing.Point(14, 73)
        Me.lblButtonLabel.Name = "lblButtonLabel"
        Me.lblButtonLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblButtonLabel.Size = New System.Drawing.Size(100, 17)
        Me.lblButtonLabel.TabIndex = 96
        Me.lblButtonLabel.Text = "Button Label"
        '
        'txtButtonLabel
        '
        Me.txtButtonLabel.AcceptsReturn = True
        Me.txtButtonLabel.BackColor = System.Drawing.SystemColors.Window
        Me.txtButtonLabel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtButtonLabel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtButtonLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtButtonLabel.Location = New System.Drawing.Point(14, 89)
        Me.txtButtonLabel.MaxLength = 0
        Me.txtButtonLabel.Name = "txtButtonLabel"
        Me.txtButtonLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtButtonLabel.Size = New System.Drawing.Size(98, 26)
        Me.txtButtonLabel.TabIndex = 2
        '
        'btnExitProfileEditor
        '
        Me.btnExitProfileEditor.BackColor = System.Drawing.SystemColors.Control
        Me.btnExitProfileEditor.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExitProfileEditor.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExitProfileEditor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExitProfileEditor.Location = New System.Drawing.Point(12, 402)
        Me.btnExitProfileEditor.Name = "btnExitProfileEditor"
        Me.btnExitProfileEditor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExitProfileEditor.Size = New System.Drawing.Size(508, 36)
        Me.btnExitProfileEditor.TabIndex = 5
        Me.btnExitProfileEditor.Text = "Close Window"
        Me.btnExitProfileEditor.UseVisualStyleBackColor = False
        '
        'txtProfileName
        '
        Me.txtProfileName.AcceptsReturn = True
        Me.txtProfileName.BackColor = System.Drawing.SystemColors.Window
        Me.txtProfileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProfileName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProfileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProfileName.Location = New System.Drawing.Point(106, 44)
        Me.txtProfileName.MaxLength = 0
        Me.txtProfileName.Name = "txtProfileName"
        Me.txtProfileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProfileName.Size = New System.Drawing.Size(413, 26)
        Me.txtProfileName.TabIndex = 1
        '
        'cboSelectProfile
        '
        Me.cboSelectProfile.BackColor = System.Drawing.SystemColors.Window
        Me.cboSelectProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboSelectProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectProfile.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSelectProfile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboSelectProfile.Location = New System.Drawing.Point(106, 12)
        Me.cboSelectProfile.Name = "cboSelectProfile"
        Me.cboSelectProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSelectProfile.Size = New System.Drawing.Size(414, 26)
        Me.cboSelectProfile.TabIndex = 0
        '
        'lblProfileName
        '
        Me.lblProfileName.BackColor = System.Drawing.Color.Transparent
        Me.lblProfileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblProfileName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProfileName.Location = New System.Drawing.Point(12, 48)
        Me.lblProfileName.Name = "lblProfileName"
        Me.lblProfileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblProfileName.Size = New System.Drawing.Size(93, 17)
        Me.lblProfileName.TabIndex = 92
        Me.lblProfileName.Text = "Profile Name"
        '
        'lblSelectProfile
        '
        Me.lblSelectProfile.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectProfile.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectProfile.Location = New System.Drawing.Point(12, 16)
        Me.lblSelectProfile.Name = "lblSelectProfile"
        Me.lblSelectProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectProfile.Size = New System.Drawing.Size(94, 17)
        Me.lblSelectProfile.TabIndex = 91
        Me.lblSelectProfile.Text = "Select Profile"
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnMessage03)
        Me.pnlButtons.Controls.Add(Me.btnMessage01)
        Me.pnlButtons.Controls.Add(Me.btnMessage02)
        Me.pnlButtons.Controls.Add(Me.btnMessage04)
        Me.pnlButtons.Controls.Add(Me.btnMessage12)
        Me.pnlButtons.Controls.Add(Me.btnMessage05)
        Me.pnlButtons.Controls.Add(Me.btnMessage06)
        Me.pnlButtons.Controls.Add(Me.btnMessage11)
        Me.pnlButtons.Controls.Add(Me.btnMessage07)
        Me.pnlButtons.Controls.Add(Me.btnMessage08)
        Me.pnlButtons.Controls.Add(Me.btnMessage10)
        Me.pnlButtons.Controls.Add(Me.btnMessage09)
        Me.pnlButtons.Location = New System.Drawing.Point(12, 13)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(490, 57)
        Me.pnlButtons.TabIndex = 99
        '
        'dlgEditProfiles
        '
        Me.AcceptButton = Me.btnExitProfileEditor
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.BurlyWood
        Me.ClientSize = New System.Drawing.Size(532, 450)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpMessages)
        Me.Controls.Add(Me.btnExitProfileEditor)
        Me.Controls.Add(Me.txtProfileName)
        Me.Controls.Add(Me.cboSelectProfile)
        Me.Controls.Add(Me.lblProfileName)
        Me.Controls.Add(Me.lblSelectProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgEditProfiles"
        Me.Text = "FENVEVIK MorseKeyerEL - Edit Profiles"
        Me.grpMessages.ResumeLayout(False)
        Me.grpMessages.PerformLayout()
        CType(Me.udSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpMessages As System.Windows.Forms.GroupBox
    Friend WithEvents btnMessage10 As System.Windows.Forms.Button
    Friend WithEvents btnMessage09 As System.Windows.Forms.Button
    Friend WithEvents btnMessage08 As System.Windows.Forms.Button
    Friend WithEvents btnMessage07 As System.Windows.Forms.Button
    Friend WithEvents btnMessage06 As System.Windows.Forms.Button
    Friend WithEvents btnMessage05 As System.Windows.Forms.Button
    Friend WithEvents btnMessage04 As System.Windows.Forms.Button
    Friend WithEvents btnMessage03 As System.Windows.Forms.Button
    Friend WithEvents btnMessage02 As System.Windows.Forms.Button
    Friend WithEvents btnMessage01 As System.Windows.Forms.Button
    Public WithEvents lblWAVfile As System.Windows.Forms.Label
    Public WithEvents lblButtonLabel As System.Windows.Forms.Label
    Public WithEvents txtButtonLabel As System.Windows.Forms.TextBox
    Public WithEvents btnDeleteProfile As System.Windows.Forms.Button
    Public WithEvents btnExitProfileEditor As System.Windows.Forms.Button
    Public WithEvents btnDiscardChanges As System.Windows.Forms.Button
    Public WithEvents btnSaveProfile As System.Windows.Forms.Button
    Public WithEvents txtProfileName As System.Windows.Forms.TextBox
    Public WithEvents cboSelectProfile As System.Windows.Forms.ComboBox
    Public WithEvents lblProfileName As System.Windows.Forms.Label
    Public WithEvents lblSelectProfile As System.Windows.Forms.Label
    Friend WithEvents dlgWAVfile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rtbMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents btnMessage12 As System.Windows.Forms.Button
    Friend WithEvents btnMessage11 As System.Windows.Forms.Button
    Friend WithEvents udSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkDefaultSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
#End Region
End Class
