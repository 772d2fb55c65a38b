<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMorseKeyer6K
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMorseKeyer6K))
        Me.btnMessage02 = New System.Windows.Forms.Button()
        Me.btnMessage03 = New System.Windows.Forms.Button()
        Me.btnMessage04 = New System.Windows.Forms.Button()
        Me.btnMessage05 = New System.Windows.Forms.Button()
        Me.btnMessage06 = New System.Windows.Forms.Button()
        Me.btnMessage07 = New System.Windows.Forms.Button()
        Me.btnMessage08 = New System.Windows.Forms.Button()
        Me.btnMessage09 = New System.Windows.Forms.Button()
        Me.btnMessage10 = New System.Windows.Forms.Button()
        Me.btnMessage01 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAbort = New System.Windows.Forms.Button()
        Me.btnMessage11 = New System.Windows.Forms.Button()
        Me.btnMessage12 = New System.Windows.Forms.Button()
        Me.pnlClear = New System.Windows.Forms.Panel()
        Me.lblClear = New System.Windows.Forms.Label()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.rtbBuffer = New System.Windows.Forms.RichTextBox()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.txtCall = New System.Windows.Forms.TextBox()
        Me.lblCall = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.lblF4 = New System.Windows.Forms.Label()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.lblF7 = New System.Windows.Forms.Label()
        Me.lblF8 = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.tmrMain = New System.Windows.Forms.Timer(Me.components)
        Me.pnlClear.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMessage02
        '
        Me.btnMessage02.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage02.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage02.Location = New System.Drawing.Point(82, 52)
        Me.btnMessage02.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage02.Name = "btnMessage02"
        Me.btnMessage02.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage02.TabIndex = 30
        Me.btnMessage02.TabStop = False
        Me.btnMessage02.Text = "Msg #2"
        Me.ToolTip1.SetToolTip(Me.btnMessage02, "Send Message #2")
        Me.btnMessage02.UseVisualStyleBackColor = False
        '
        'btnMessage03
        '
        Me.btnMessage03.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage03.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage03.Location = New System.Drawing.Point(154, 52)
        Me.btnMessage03.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage03.Name = "btnMessage03"
        Me.btnMessage03.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage03.TabIndex = 29
        Me.btnMessage03.TabStop = False
        Me.btnMessage03.Text = "Msg #3"
        Me.ToolTip1.SetToolTip(Me.btnMessage03, "Send Message #3")
        Me.btnMessage03.UseVisualStyleBackColor = False
        '
        'btnMessage04
        '
        Me.btnMessage04.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage04.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage04.Location = New System.Drawing.Point(226, 52)
        Me.btnMessage04.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage04.Name = "btnMessage04"
        Me.btnMessage04.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage04.TabIndex = 28
        Me.btnMessage04.TabStop = False
        Me.btnMessage04.Text = "Msg #4"
        Me.ToolTip1.SetToolTip(Me.btnMessage04, "Send Message #4")
        Me.btnMessage04.UseVisualStyleBackColor = False
        '
        'btnMessage05
        '
        Me.btnMessage05.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage05.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage05.Location = New System.Drawing.Point(298, 52)
        Me.btnMessage05.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage05.Name = "btnMessage05"
        Me.btnMessage05.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage05.TabIndex = 27
        Me.btnMessage05.TabStop = False
        Me.btnMessage05.Text = "Msg #5"
        Me.ToolTip1.SetToolTip(Me.btnMessage05, "Send Message #5")
        Me.btnMessage05.UseVisualStyleBackColor = False
        '
        'btnMessage06
        '
        Me.btnMessage06.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage06.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage06.Location = New System.Drawing.Point(370, 52)
        Me.btnMessage06.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage06.Name = "btnMessage06"
        Me.btnMessage06.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage06.TabIndex = 26
        Me.btnMessage06.TabStop = False
        Me.btnMessage06.Text = "Msg #6"
        Me.ToolTip1.SetToolTip(Me.btnMessage06, "Send Message #6")
        Me.btnMessage06.UseVisualStyleBackColor = False
        '
        'btnMessage07
        '
        Me.btnMessage07.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage07.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage07.Location = New System.Drawing.Point(442, 52)
        Me.btnMessage07.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage07.Name = "btnMessage07"
        Me.btnMessage07.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage07.TabIndex = 25
        Me.btnMessage07.TabStop = False
        Me.btnMessage07.Text = "Msg #7"
        Me.ToolTip1.SetToolTip(Me.btnMessage07, "Send Message #7")
        Me.btnMessage07.UseVisualStyleBackColor = False
        '
        'btnMessage08
        '
        Me.btnMessage08.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage08.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage08.Location = New System.Drawing.Point(514, 52)
        Me.btnMessage08.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage08.Name = "btnMessage08"
        Me.btnMessage08.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage08.TabIndex = 24
        Me.btnMessage08.TabStop = False
        Me.btnMessage08.Text = "Msg #8"
        Me.ToolTip1.SetToolTip(Me.btnMessage08, "Send Message #8")
        Me.btnMessage08.UseVisualStyleBackColor = False
        '
        'btnMessage09
        '
        Me.btnMessage09.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage09.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage09.Location = New System.Drawing.Point(586, 52)
        Me.btnMessage09.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage09.Name = "btnMessage09"
        Me.btnMessage09.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage09.TabIndex = 23
        Me.btnMessage09.TabStop = False
        Me.btnMessage09.Text = "Msg #9"
        Me.ToolTip1.SetToolTip(Me.btnMessage09, "Send Message #9")
        Me.btnMessage09.UseVisualStyleBackColor = False
        '
        'btnMessage10
        '
        Me.btnMessage10.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage10.Location = New System.Drawing.Point(658, 52)
        Me.btnMessage10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage10.Name = "btnMessage10"
        Me.btnMessage10.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage10.TabIndex = 22
        Me.btnMessage10.TabStop = False
        Me.btnMessage10.Text = "Msg #10"
        Me.ToolTip1.SetToolTip(Me.btnMessage10, "Send Message #10")
        Me.btnMessage10.UseVisualStyleBackColor = False
        '
        'btnMessage01
        '
        Me.btnMessage01.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage01.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage01.Location = New System.Drawing.Point(10, 52)
        Me.btnMessage01.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage01.Name = "btnMessage01"
        Me.btnMessage01.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage01.TabIndex = 21
        Me.btnMessage01.TabStop = False
        Me.btnMessage01.Text = "Msg #1"
        Me.ToolTip1.SetToolTip(Me.btnMessage01, "Send Message #1")
        Me.btnMessage01.UseVisualStyleBackColor = False
        '
        'btnAbort
        '
        Me.btnAbort.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnAbort.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbort.Location = New System.Drawing.Point(818, 19)
        Me.btnAbort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAbort.Name = "btnAbort"
        Me.btnAbort.Size = New System.Drawing.Size(51, 28)
        Me.btnAbort.TabIndex = 43
        Me.btnAbort.TabStop = False
        Me.btnAbort.Text = "Abort"
        Me.ToolTip1.SetToolTip(Me.btnAbort, "Send Message #10")
        Me.btnAbort.UseVisualStyleBackColor = False
        '
        'btnMessage11
        '
        Me.btnMessage11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage11.Location = New System.Drawing.Point(730, 52)
        Me.btnMessage11.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage11.Name = "btnMessage11"
        Me.btnMessage11.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage11.TabIndex = 45
        Me.btnMessage11.TabStop = False
        Me.btnMessage11.Text = "Msg #11"
        Me.ToolTip1.SetToolTip(Me.btnMessage11, "Send Message #9")
        Me.btnMessage11.UseVisualStyleBackColor = False
        '
        'btnMessage12
        '
        Me.btnMessage12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMessage12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMessage12.Location = New System.Drawing.Point(802, 52)
        Me.btnMessage12.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMessage12.Name = "btnMessage12"
        Me.btnMessage12.Size = New System.Drawing.Size(72, 30)
        Me.btnMessage12.TabIndex = 44
        Me.btnMessage12.TabStop = False
        Me.btnMessage12.Text = "Msg #12"
        Me.ToolTip1.SetToolTip(Me.btnMessage12, "Send Message #10")
        Me.btnMessage12.UseVisualStyleBackColor = False
        '
        'pnlClear
        '
        Me.pnlClear.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlClear.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlClear.Controls.Add(Me.lblClear)
        Me.pnlClear.Location = New System.Drawing.Point(227, 19)
        Me.pnlClear.Name = "pnlClear"
        Me.pnlClear.Size = New System.Drawing.Size(27, 25)
        Me.pnlClear.TabIndex = 62
        Me.ToolTip1.SetToolTip(Me.pnlClear, "Clear callsign & name boxes.")
        '
        'lblClear
        '
        Me.lblClear.AutoSize = True
        Me.lblClear.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClear.ForeColor = System.Drawing.Color.Red
        Me.lblClear.Location = New System.Drawing.Point(2, 1)
        Me.lblClear.Name = "lblClear"
        Me.lblClear.Size = New System.Drawing.Size(23, 22)
        Me.lblClear.TabIndex = 63
        Me.lblClear.Text = "X"
        Me.lblClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblClear, "Clear callsign & name boxes.")
        '
        'tsMain
        '
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(884, 25)
        Me.tsMain.TabIndex = 39
        Me.tsMain.Text = "ToolStrip1"
        '
        'rtbBuffer
        '
        Me.rtbBuffer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbBuffer.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbBuffer.Location = New System.Drawing.Point(258, 19)
        Me.rtbBuffer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rtbBuffer.Multiline = False
        Me.rtbBuffer.Name = "rtbBuffer"
        Me.rtbBuffer.Size = New System.Drawing.Size(556, 26)
        Me.rtbBuffer.TabIndex = 0
        Me.rtbBuffer.Text = ""
        '
        'lblInput
        '
        Me.lblInput.AutoSize = True
        Me.lblInput.Location = New System.Drawing.Point(256, 0)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(81, 16)
        Me.lblInput.TabIndex = 42
        Me.lblInput.Text = "Text to Send"
        '
        'txtCall
        '
        Me.txtCall.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCall.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCall.Location = New System.Drawing.Point(10, 19)
        Me.txtCall.Name = "txtCall"
        Me.txtCall.Size = New System.Drawing.Size(98, 26)
        Me.txtCall.TabIndex = 1
        '
        'lblCall
        '
        Me.lblCall.AutoSize = True
        Me.lblCall.Location = New System.Drawing.Point(10, 0)
        Me.lblCall.Name = "lblCall"
        Me.lblCall.Size = New System.Drawing.Size(54, 16)
        Me.lblCall.TabIndex = 47
        Me.lblCall.Text = "Callsign"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(110, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(42, 16)
        Me.lblName.TabIndex = 49
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(112, 19)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(111, 26)
        Me.txtName.TabIndex = 2
        '
        'lblF1
        '
        Me.lblF1.Location = New System.Drawing.Point(11, 82)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(72, 16)
        Me.lblF1.TabIndex = 50
        Me.lblF1.Text = "F1"
        Me.lblF1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF2
        '
        Me.lblF2.Location = New System.Drawing.Point(83, 82)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.Size = New System.Drawing.Size(72, 16)
        Me.lblF2.TabIndex = 51
        Me.lblF2.Text = "F2"
        Me.lblF2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF3
        '
        Me.lblF3.Location = New System.Drawing.Point(155, 82)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.Size = New System.Drawing.Size(72, 16)
        Me.lblF3.TabIndex = 52
        Me.lblF3.Text = "F3"
        Me.lblF3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF4
        '
        Me.lblF4.Location = New System.Drawing.Point(227, 82)
        Me.lblF4.Name = "lblF4"
        Me.lblF4.Size = New System.Drawing.Size(72, 16)
        Me.lblF4.TabIndex = 53
        Me.lblF4.Text = "F4"
        Me.lblF4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF5
        '
        Me.lblF5.Location = New System.Drawing.Point(299, 82)
        Me.lblF5.Name = "lblF5"
        Me.lblF5.Size = New System.Drawing.Size(72, 16)
        Me.lblF5.TabIndex = 54
        Me.lblF5.Text = "F5"
        Me.lblF5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF6
        '
        Me.lblF6.Location = New System.Drawing.Point(371, 82)
        Me.lblF6.Name = "lblF6"
        Me.lblF6.Size = New System.Drawing.Size(72, 16)
        Me.lblF6.TabIndex = 55
        Me.lblF6.Text = "F6"
        Me.lblF6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF7
        '
        Me.lblF7.Location = New System.Drawing.Point(443, 82)
        Me.lblF7.Name = "lblF7"
        Me.lblF7.Size = New System.Drawing.Size(72, 16)
        Me.lblF7.TabIndex = 56
        Me.lblF7.Text = "F7"
        Me.lblF7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF8
        '
        Me.lblF8.Location = New System.Drawing.Point(515, 82)
        Me.lblF8.Name = "lblF8"
        Me.lblF8.Size = New System.Drawing.Size(72, 16)
        Me.lblF8.TabIndex = 57
        Me.lblF8.Text = "F8"
        Me.lblF8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF9
        '
        Me.lblF9.Location = New System.Drawing.Point(587, 82)
        Me.lblF9.Name = "lblF9"
        Me.lblF9.Size = New System.Drawing.Size(72, 16)
        Me.lblF9.TabIndex = 58
        Me.lblF9.Text = "F9"
        Me.lblF9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF11
        '
        Me.lblF11.Location = New System.Drawing.Point(731, 82)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.Size = New System.Drawing.Size(72, 16)
        Me.lblF11.TabIndex = 59
        Me.lblF11.Text = "F11"
        Me.lblF11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF10
        '
        Me.lblF10.Location = New System.Drawing.Point(659, 82)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.Size = New System.Drawing.Size(72, 16)
        Me.lblF10.TabIndex = 60
        Me.lblF10.Text = "F10"
        Me.lblF10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblF12
        '
        Me.lblF12.Location = New System.Drawing.Point(803, 82)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.Size = New System.Drawing.Size(72, 16)
        Me.lblF12.TabIndex = 61
        Me.lblF12.Text = "F12"
        Me.lblF12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlClear)
        Me.pnlMain.Controls.Add(Me.lblCall)
        Me.pnlMain.Controls.Add(Me.lblF12)
        Me.pnlMain.Controls.Add(Me.btnMessage01)
        Me.pnlMain.Controls.Add(Me.lblF10)
        Me.pnlMain.Controls.Add(Me.btnMessage10)
        Me.pnlMain.Controls.Add(Me.lblF11)
        Me.pnlMain.Controls.Add(Me.btnMessage09)
        Me.pnlMain.Controls.Add(Me.lblF9)
        Me.pnlMain.Controls.Add(Me.btnMessage08)
        Me.pnlMain.Controls.Add(Me.lblF8)
        Me.pnlMain.Controls.Add(Me.btnMessage07)
        Me.pnlMain.Controls.Add(Me.lblF7)
        Me.pnlMain.Controls.Add(Me.btnMessage06)
        Me.pnlMain.Controls.Add(Me.lblF6)
        Me.pnlMain.Controls.Add(Me.btnMessage05)
        Me.pnlMain.Controls.Add(Me.lblF5)
        Me.pnlMain.Controls.Add(Me.btnMessage04)
        Me.pnlMain.Controls.Add(Me.lblF4)
        Me.pnlMain.Controls.Add(Me.btnMessage03)
        Me.pnlMain.Controls.Add(Me.lblF3)
        Me.pnlMain.Controls.Add(Me.btnMessage02)
        Me.pnlMain.Controls.Add(Me.lblF2)
        Me.pnlMain.Controls.Add(Me.rtbBuffer)
        Me.pnlMain.Controls.Add(Me.lblF1)
        Me.pnlMain.Controls.Add(Me.lblInput)
        Me.pnlMain.Controls.Add(Me.lblName)
        Me.pnlMain.Controls.Add(Me.btnAbort)
        Me.pnlMain.Controls.Add(Me.txtName)
        Me.pnlMain.Controls.Add(Me.btnMessage12)
        Me.pnlMain.Controls.Add(Me.btnMessage11)
        Me.pnlMain.Controls.Add(Me.txtCall)
        Me.pnlMain.Location = New System.Drawing.Point(0, 32)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(884, 107)
        Me.pnlMain.TabIndex = 62
        '
        'tmrMain
        '
        Me.tmrMain.Interval = 10
        '
        'frmMorseKeyer6K
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(884, 142)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.tsMain)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "frmMorseKeyer6K"
        Me.Text = "MorseKeyer6K by FENVEVIK"
        Me.pnlClear.ResumeLayout(False)
        Me.pnlClear.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents btnMessage02 As System.Windows.Forms.Button
	Friend WithEvents btnMessage03 As System.Windows.Forms.Button
	Friend WithEvents btnMessage04 As System.Windows.Forms.Button
	Friend WithEvents btnMessage05 As System.Windows.Forms.Button
	Friend WithEvents btnMessage06 As System.Windows.Forms.Button
	Friend WithEvents btnMessage07 As System.Windows.Forms.Button
	Friend WithEvents btnMessage08 As System.Windows.Forms.Button
	Friend WithEvents btnMessage09 As System.Windows.Forms.Button
	Friend WithEvents btnMessage10 As System.Windows.Forms.Button
	Friend WithEvents btnMessage01 As System.Windows.Forms.Button
	Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents rtbBuffer As System.Windows.Forms.RichTextBox
    Friend WithEvents lblInput As System.Windows.Forms.Label
	Friend WithEvents btnAbort As System.Windows.Forms.Button
	Friend WithEvents btnMessage11 As System.Windows.Forms.Button
	Friend WithEvents btnMessage12 As System.Windows.Forms.Button
	Friend WithEvents txtCall As System.Windows.Forms.TextBox
	Friend WithEvents lblCall As System.Windows.Forms.Label
	Friend WithEvents lblName As System.Windows.Forms.Label
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents lblF1 As System.Windows.Forms.Label
	Friend WithEvents lblF2 As System.Windows.Forms.Label
	Friend WithEvents lblF3 As System.Windows.Forms.Label
	Friend WithEvents lblF4 As System.Windows.Forms.Label
	Friend WithEvents lblF5 As System.Windows.Forms.Label
	Friend WithEvents lblF6 As System.Windows.Forms.Label
	Friend WithEvents lblF7 As System.Windows.Forms.Label
	Friend WithEvents lblF8 As System.Windows.Forms.Label
	Friend WithEvents lblF9 As System.Windows.Forms.Label
	Friend WithEvents lblF11 As System.Windows.Forms.Label
	Friend WithEvents lblF10 As System.Windows.Forms.Label
	Friend WithEvents lblF12 As System.Windows.Forms.Label
	Friend WithEvents pnlMain As System.Windows.Forms.Panel
	Friend WithEvents pnlClear As System.Windows.Forms.Panel
	Friend WithEvents lblClear As System.Windows.Forms.Label
	Friend WithEvents tmrMain As System.Windows.Forms.Timer
#End Region
End Class
