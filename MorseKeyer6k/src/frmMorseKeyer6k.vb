' Main window of a CW keyer. At startup it loads setup and profile data, connects to a radio
' through the SSDR library object, and builds the toolstrip. Typed keys, serial-port input and
' stored profile messages all collect as text in rtbBuffer. A 100 ms timer tick decides when that
' buffer goes out, using OKtoSend, SendImmediately and the repeat schedule, and calls SendBuffer.
' SendBuffer consumes the buffer from the front: it expands prosigns and {…} macros and waits for
' the radio to confirm each character. CurrentMessage and RepeatMessage track the message being
' sent and the one armed to repeat, and StopSending clears both along with the buffer.
Option Strict Off
Option Explicit On
Imports MorseKeyer6k.modMorseKeyer6K
Imports MorseKeyer6k.modData
Imports MorseKeyer6k.modCommon
Imports MorseKeyer6k.modCheckVersion
Imports MorseKeyer6k.modAsciiDef

Public Class frmMorseKeyer6K
#Region " INITIALIZE FORM FOR STARTUP "
	'	CHECK IF THIS IS PROGRAM STARTUP
    Dim IsStartUp As Boolean = True

	'	CHECK IF ASYNCHRONOUS RESPONSES FROM RADIO ARE RECEIVED
    Dim CharSentEventReceived As Boolean = False

	''' <summary>
	''' Request flag for the tick. Enter in line mode, serial input, SendMessage and SendImmediately
	''' set it. The tick sends the buffer only when this is True and the buffer is not empty, then
	''' resets it to the SendImmediately value.
	''' </summary>
	Dim OKtoSend As Boolean = False

    ''' <summary>
    ''' NO_MESSAGE means no stored message is being sent.
    ''' </summary>
    Dim CurrentMessage As Short = NO_MESSAGE
    ''' <summary>
    ''' NO_MESSAGE means no message is armed to repeat.
    ''' </summary>
    Dim RepeatMessage As Short = NO_MESSAGE
    ''' <summary>
    ''' Earliest time the tick may queue RepeatMessage again. It starts at Now, so an armed repeat
    ''' goes out on the first tick after arming. After each buffer send it is moved RepeatDelay
    ''' seconds ahead.
    ''' </summary>
    Dim NextRepeatTime As Date = Now

#End Region

	Private tsbtnCW As ToolStripButton
	Private tslblCWspeed As ToolStripLabel
    Private tsudCWspeed As ToolStripNumericUpDown
    ''' <summary>
    ''' Speed in wpm used only for the word-space pause in SendBuffer. SetCWspeed keeps it equal to
    ''' CWspeed. Load calls SetCWspeed before enabling the timer, so it is set before any send can
    ''' run.
    ''' </summary>
    Dim CurrentSpeed As Integer

	Private tsbtnSpeedPot As ToolStripButton
	Private tscomboProfile As ToolStripComboBox
	Private tsbtnImmediate As ToolStripButton
	Private tsbtnEditProfiles As ToolStripButton
	Private tsbtnOptions As ToolStripButton
	Private tsbtnHelp As ToolStripButton
	Private tsbtnAbout As ToolStripButton

    '   FLEXRADIO ENTITIES
    Private tstxtRadio As ToolStripTextBox

#Region " FORM EVENT HANDLERS "
	''' <summary>
	''' The window is put back to Normal before its Location is read, so the saved position is the
	''' normal-window position and not that of a minimized or maximized window. Setup data is saved
	''' before ExitProgram is called; ExitProgram is skipped when ExitInProgress is already set.
	''' </summary>
	Private Sub frmMorseKeyer_FormClosing(eventSender As Object, eventArgs As EventArgs) Handles Me.FormClosing
		Me.WindowState = FormWindowState.Normal
		MainWindowPosition = Me.Location
        Call SaveXMLdata(SetupFileName, dsSetup, "")
        If Not ExitInProgress Then Call ExitProgram(False)
    End Sub

    ''' <summary>
    ''' Form-level keys. Escape stops sending and disarms repeat. A function key with Ctrl opens the
    ''' quick editor for that message. When no message is being sent, Alt arms the key's message to
    ''' repeat and a plain press sends it. Pressing the key of the message being sent stops it. Any
    ''' other function key while a message is being sent is ignored.
    ''' </summary>
    Private Sub frmMorseKeyer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Dim MsgNr As Integer = NO_MESSAGE

        If e.KeyCode = Keys.Escape Then
            Call StopSending()
            RepeatMessage = NO_MESSAGE
            e.Handled = True
            Exit Sub
        End If

        If IsFunctionKey(e, MsgNr, False, False, False) Then
            If e.Control Then
                Call QuickEditMessage(MsgNr)
            Else
                If CurrentMessage = NO_MESSAGE Then
                    If e.Alt Then
                        RepeatMessage = MsgNr
                    Else
                        Call SendMessage(MsgNr)
                    End If
                ElseIf MsgNr = CurrentMessage Then
                    Call StopSending()
                    RepeatMessage = NO_MESSAGE
                End If
            End If
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Startup sequence, in this order: program info, setup file, profiles file, toolstrip, radio
    ''' connection, callsign, serial port, window placement, profile, speed, timer. Any exception
    ''' thrown in the Try reaches the Catch, which shows the full exception text and ends the
    ''' program.
    ''' </summary>
    Private Sub frmMorseKeyer_Load(eventSender As Object, eventArgs As EventArgs) Handles Me.Load
        ' Turns off the check that raises an exception when a control is used from a thread other
        ' than the one that created it.
        Control.CheckForIllegalCrossThreadCalls = False
        SetInvariantCulture()
        IsStartUp = True

        Try
            Dim MsgText As String = ""

            Call InitASCII()
            Call InitializeProgramInfo(2, "")

            ' At startup the AboutDonate form is built with its last two arguments True; the About
            ' button builds it with both False.
            Dim fAboutDonate As New AboutDonate(MyName, MyDataPath, My.Resources.ProgramLogo, MyVersion,
                                                MyReleaseDate, MyCopyright, MyCompany, MyAuthor, MyWeb, True, True)
            '   Check for new software version
            If Not CheckForNewVersion(MsgText) Then
                MsgBox(MsgText, MsgBoxStyle.Exclamation, "ERROR CHECKING FOR UPDATES!")
            End If

            '   Display splash screen
            Dim fSplash As New SplashScreen(MyName, "Version " & MyVersion, MyDescription, MyCopyright, 3, False, False)

            '   Open/create setup data file
            SetupFileName = MyDataPath & MyName & ".xml"

            ' The setup file is created only when it is missing. A failure to create or load it
            ' throws, which ends startup through the Catch.
            If Not My.Computer.FileSystem.FileExists(SetupFileName) Then
                If Not CreateSetupFile(SetupFileName, MsgText) Then Throw New System.ApplicationException("Error creating setup file -- " & MsgText)
            End If

            Dim FileList() As String = Nothing
            If Not LoadXMLdata(SetupFileName, dsSetup, FileList, MsgText) Then Throw New System.ApplicationException(MsgText)

            '   If profiles data file does not exist, create it!
            strProfilesFile = MyDataPath & "Profiles.xml"
            If Not My.Computer.FileSystem.FileExists(strProfilesFile) Then
                If Not CreateProfilesFile(MsgText) Then Throw New System.ApplicationException(MsgText)
            End If

            '   Populate ASCII definition & Profile/Message definitions
            If Not LoadProfiles(strProfilesFile, dsProfiles, ProfileList, MsgText) Then
                ' A profile load failure is handled here with its own message box and an
                ' ExitProgram call rather than by throwing to the Catch.
                MsgBox("Error loading profile data!" & vbCrLf & vbCrLf & MsgText,
                       MsgBoxStyle.Critical, "PROFILE DATA ERROR!")
                ExitProgram(False)
            End If

            '   Setup toolstrip
            SetupToolStrip()

            '	Load profiles into drop-down listbox
            tscomboProfile.Items.Clear()
            ' ProfileList may be Nothing; in that case the combo box stays empty and shows its
            ' placeholder.
            If Not IsNothing(modMorseKeyer6K.ProfileList) Then tscomboProfile.Items.AddRange(modMorseKeyer6K.ProfileList)

            '   LOAD FLEXRADIO & CONNECT
            SSDR = New SSDRlib(MyName, MyVersion, My.Resources.ProgramLogo, "", Autoconnect, True, 15)
            ' Cancelling the library's radio dialog, or failing to connect, throws and so aborts
            ' startup.
            If SSDR.DialogResult = DialogResult.Cancel Then Throw New System.ApplicationException("Conection to radio cancelled!")

            If Not SSDR.ConnectToRadio(SSDR.SelectedRadio, MsgText) Then
                Throw New System.ApplicationException("Error connecting to radio!" & vbCrLf & vbCrLf & MsgText)
            End If

            '	Get user's amateur radio callsign
            While MyCall.Length = 0
                ' Repeats until MyCall holds a callsign. Any dialog result other than OK calls
                ' ExitProgram.
                dlgStartup.ShowDialog()
                If dlgStartup.DialogResult <> DialogResult.OK Then Call ExitProgram(False)
            End While

            '   Open input serial port (if used)
            Dim InputPortOpen As Boolean = False
            ' The input port is opened only when its stored name is valid. If opening fails and
            ' the user answers Yes, the stored port name is cleared; otherwise it is kept and
            ' startup continues without the port.
            If IsValidPortName(modMorseKeyer6K.InputPort) Then
                If OpenCOMport(comInput, modMorseKeyer6K.InputPort, modMorseKeyer6K.InputPortInfo, MsgText) Then
                    InputPortOpen = comInput.IsOpen
                ElseIf MsgBox("Error opening input serial port!" & vbCrLf & vbCrLf & MsgText & vbCrLf & vbCrLf &
                              "Reset serial port selection?",
                              MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "SERIAL PORT ERROR!") = MsgBoxResult.Yes Then

                    '   Serial port could not be opened
                    '   Reset serial port selection?
                    modMorseKeyer6K.InputPort = ""
                End If
            End If

            CurrentMessage = NO_MESSAGE

            '   Close splash screen
            fSplash.Close()

            '   Restore main window position
            MyBase.Show()
            ' The saved location is applied after Show. WindowOnScreen then moves the window back
            ' if that location falls outside the screen area.
            Me.Location = MainWindowPosition
            Me.WindowState = FormWindowState.Normal

            '   Make sure window is contained within screen area
            If Not WindowIsOnScreen(Me) Then Call WindowOnScreen(Me)

            '   Set window appearance
            Me.TopMost = AlwaysOnTop
            RepeatMessage = NO_MESSAGE

            ' With no active profile name, a blank profile is used. A "No profile found" error
            ' also falls back to a blank profile; any other GetProfile error aborts startup.
            If ProfilesOkay() Then
                '   Get currently active profile
                If ActiveProfile.Length = 0 Then
                    CurrentProfile.Initialize()
                Else
                    If Not GetProfile(ActiveProfile, CurrentProfile, MsgText) Then
                        If MsgText Like "*No profile found*" Then
                            CurrentProfile.Initialize()
                        Else
                            Throw New System.ApplicationException(MsgText)
                        End If
                    End If
                End If

                '   Display current profile
                DisplayProfile(CurrentProfile)
            End If

            '   Display CW speed
            SetCWspeed(CWspeed)

            '   Display "Send Immediately" status
            DisplaySendImmediately()

            '   Set focus to input text box
            rtbBuffer.Focus()

            '   Start timer
            tmrMain.Interval = 100
            ' The timer is enabled last because each tick reads SSDR, the toolstrip items and
            ' CurrentProfile, which are only set up above. The SetCWspeed call before it runs
            ' while IsStartUp is still True.
            tmrMain.Enabled = True

        Catch ex As System.Exception
            ' End terminates at once, so IsStartUp is never reset on this path.
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "ERROR STARTING MorseKeyer6k!")
            End
        End Try

        ' From here on, changes to the speed up-down are passed to SetCWspeed.
        IsStartUp = False
    End Sub

    Private Sub btnAbort_Click(sender As Object, e As EventArgs) Handles btnAbort.Click
        Call StopSending()
        rtbBuffer.Focus()
    End Sub

    ''' <summary>
    ''' Handles mouse release for all twelve message buttons. Left click sends or stops a message,
    ''' Ctrl+left click edits it, and right click arms or disarms repeat.
    ''' </summary>
    Private Sub btnMessage_MouseUp(sender As Object, e As MouseEventArgs) Handles btnMessage01.MouseUp,
            btnMessage02.MouseUp,
            btnMessage03.MouseUp, btnMessage04.MouseUp, btnMessage05.MouseUp, btnMessage06.MouseUp,
            btnMessage07.MouseUp, btnMessage08.MouseUp, btnMessage09.MouseUp, btnMessage10.MouseUp,
            btnMessage11.MouseUp, btnMessage12.MouseUp

        ' Cursor.Position and the form's Bounds are both in screen coordinates. Releasing the
        ' mouse outside the window therefore cancels the click.
        If Not Me.Bounds.Contains(Cursor.Position) Then Exit Sub

        ' The index comes from the button name, for example "btnMessage07" gives 7, so index 6.
        ' The name is read late-bound from sender.
        Dim MsgNr As Short = Val(Replace(sender.name, "btnMessage", "")) - 1

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                ' ModifierKeys must equal Control exactly, so Ctrl+Shift does not open the editor.
                ' Clicking the button of the message being sent or armed stops it. Otherwise a
                ' non-empty message is queued.
                If ModifierKeys = Keys.Control Then
                    Call QuickEditMessage(MsgNr)
                ElseIf CurrentMessage = MsgNr Or RepeatMessage = MsgNr Then
                    Call StopSending()
                ElseIf CurrentProfile.Messages(MsgNr).Message.Length > 0 Then
                    Call SendMessage(MsgNr)
                End If
            ' Right click works only when repeat is enabled with a positive delay. It disarms a
            ' message that is being sent or armed, or arms a non-empty one. Arming sends nothing
            ' by itself; the tick queues the message once NextRepeatTime has passed.
            Case Windows.Forms.MouseButtons.Right
                If RepeatOn And RepeatDelay > 0 Then
                    If CurrentMessage = MsgNr OrElse RepeatMessage = MsgNr Then
                        Call StopSending()
                    ElseIf CurrentProfile.Messages(MsgNr).Message.Length > 0 Then
                        RepeatMessage = MsgNr
                    End If
                End If
        End Select

        rtbBuffer.Focus()
    End Sub

    ''' <summary>
    ''' Emptying the two boxes raises their TextChanged handlers, which redraw the button labels
    ''' without the old {CALL}/{NAME} values.
    ''' </summary>
    Private Sub Clear_Click(sender As Object, e As EventArgs) Handles lblClear.Click, pnlClear.Click
        txtCall.Text = ""
        txtName.Text = ""
    End Sub

    Private Sub rtbBuffer_KeyDown(sender As Object, e As KeyEventArgs) Handles rtbBuffer.KeyDown
        '		SUPRESS ANY CONTROL/ALT/FUNCTION KEY COMBINATIONS
        If e.Control Then
            ' Every Ctrl combination is swallowed here, before the function-key test, so none of
            ' the later branches sees one.
            e.SuppressKeyPress = True
            Exit Sub

            '   IF ESCAPE KEY -- STOP SENDING CODE
        ElseIf e.KeyCode = Keys.Escape Then
            Call StopSending()
            e.SuppressKeyPress = True
            Exit Sub
        End If

        Dim MsgNr As Short
        ' Same function-key handling as the form handler, without Ctrl editing: Alt arms repeat, a
        ' plain press sends, and the key of the current message stops it.
        If IsFunctionKey(e, MsgNr, False, False, False) Then
            If CurrentMessage = NO_MESSAGE Then
                If e.Alt Then
                    RepeatMessage = MsgNr
                Else
                    Call SendMessage(MsgNr)
                End If
            ElseIf MsgNr = CurrentMessage Then
                RepeatMessage = NO_MESSAGE
                Call StopSending()
            End If
            e.SuppressKeyPress = True
        ElseIf e.Alt Then
            ' Alt with any non-function key is suppressed so no character is typed.
            e.SuppressKeyPress = True
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter never inserts a line break. In line mode it asks the next tick to send the
            ' buffer. In immediate mode the tick already sends each tick, so Enter only has to be
            ' suppressed.
            If Not SendImmediately Then OKtoSend = True
            e.SuppressKeyPress = True
            Exit Sub
        End If
    End Sub

    Private Sub rtbBuffer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles rtbBuffer.KeyPress
        ' The condition reduces to: IsValidChar, or "{", "}", "\" or space. Braces and backslash
        ' have to be accepted so macros and prosigns can be typed.
        If Not (Not IsValidChar(e.KeyChar) AndAlso Not (e.KeyChar = "{") AndAlso Not (e.KeyChar = "}")) _
                OrElse (e.KeyChar = "\") Or (e.KeyChar = " ") Then

            ' While a message is armed to repeat, an accepted key stops sending and disarms it
            ' instead of being typed.
            If RepeatMessage <> NO_MESSAGE Then
                Call StopSending()
            Else
                '   Insert character into text buffer
                e.KeyChar = UCase(e.KeyChar)
                ' The character is appended at the end whatever the caret position. TextChanged
                ' then moves the caret back to the end.
                rtbBuffer.Text = rtbBuffer.Text & e.KeyChar
            End If
        End If
        ' Set for every key, so the control never inserts a character itself and rejected
        ' characters are simply dropped.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Also runs each time SendBuffer removes a character, so prosign highlighting and the caret
    ''' follow the shrinking buffer.
    ''' </summary>
    Private Sub rtbBuffer_TextChanged(sender As Object, e As EventArgs) Handles rtbBuffer.TextChanged
        Call HighlightProsigns(rtbBuffer)

        '   Make sure the selection is at the far right (the end) of the text.
        rtbBuffer.Focus()
        ' Keeps the caret after the last character so typed text always lands at the end.
        rtbBuffer.SelectionStart = rtbBuffer.Text.Length
    End Sub

    Private Sub tmrMain_Tick(sender As Object, e As EventArgs) Handles tmrMain.Tick
        ' Stays off for the whole tick so SendBuffer's DoEvents loop cannot start another tick. It
        ' is re-enabled as the last step.
        tmrMain.Enabled = False     ' Program can take a long time in here!

        '   DISPLAY RADIO INFORMATION
        tstxtRadio.Text = SSDR.CurrentRadio.Model & " -- " & SSDR.CurrentRadio.Callsign
        ' The radio box turns green when the current radio reports Connected and pink otherwise.
        tstxtRadio.BackColor = If(SSDR.CurrentRadio.Connected, Color.LightGreen, Color.LightPink)

        Dim msg As String = TitleText & " -- " & CurrentProfile.Name & " -- CW Speed = " & CWspeed & " wpm"
        ' The title is assigned only when it differs, avoiding a redraw every 100 ms.
        If Text <> msg Then Text = msg

        Dim MsgNr As Integer

        '   Change button background color (visual feedback)
        For Each c As Control In pnlMain.Controls
            ' Like "btnMessage##" matches exactly two digits. Colour priority is: no profile
            ' selected (Pink for all), then being sent (LightPink), then armed (MediumYellow),
            ' then default. A message that is both sent and armed shows as being sent.
            If c.Name Like "btnMessage##" Then
                MsgNr = Short.Parse(Replace(c.Name, "btnMessage", "")) - 1
                If tscomboProfile.SelectedIndex = -1 Then
                    c.BackColor = Color.Pink
                ElseIf MsgNr = CurrentMessage Then
                    c.BackColor = Color.LightPink
                ElseIf MsgNr = RepeatMessage Then
                    c.BackColor = MediumYellow
                Else
                    c.BackColor = SystemColors.Control
                End If
            End If
        Next

        '   CHECK IF DATA PRESENT ON INPUT SERIAL PORT
        If comInput.IsOpen AndAlso comInput.BytesToRead > 0 Then
            ' Takes whatever the port has buffered, keeps only valid characters in upper case, and
            ' appends them. OKtoSend is forced so serial text goes out on this tick even in line
            ' mode.
            Dim strData As String = comInput.ReadExisting
            Dim strKey As Char
            Dim strBuffer As String = ""

            For i As Integer = 1 To strData.Length
                strKey = Mid(strData, i, 1)
                If IsValidChar(strKey) Then
                    strBuffer = strBuffer & UCase(strKey)
                End If
            Next i

            If strBuffer.Length > 0 Then
                rtbBuffer.Text = rtbBuffer.Text & strBuffer
                OKtoSend = True
            End If
        End If

        ' In immediate mode each tick sends whatever has been typed since the last tick.
        If SendImmediately Then OKtoSend = True

        ' SendMessage appends the armed message and sets OKtoSend, so it is sent later in this
        ' same tick.
        If RepeatOn AndAlso RepeatMessage <> NO_MESSAGE AndAlso Now > NextRepeatTime Then Call SendMessage(RepeatMessage)

        '  SEND CONTENTS OF TEXT BUFFER
        If OKtoSend AndAlso rtbBuffer.Text.Length > 0 Then
            Call SendBuffer()
            ' Reset after every send, whatever the text came from, so the button highlight clears
            ' once the buffer has gone out.
            CurrentMessage = NO_MESSAGE
            ' The delay is counted from the end of sending, because SendBuffer returns only when
            ' the buffer is empty. For example, with RepeatDelay = 10, a send finishing at time t
            ' is queued again on the first tick after t + 10 s.
            If RepeatOn AndAlso RepeatMessage <> NO_MESSAGE Then NextRepeatTime = DateAdd(DateInterval.Second, RepeatDelay, Now)
        End If

        ' Clears a one-time request from Enter or serial input, so in line mode the buffer is sent
        ' once per request.
        OKtoSend = SendImmediately

        tmrMain.Enabled = True
    End Sub

    ''' <summary>
    ''' Both boxes are forced to upper case as the user types.
    ''' </summary>
    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCall.KeyPress, txtName.KeyPress
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Button labels may contain {CALL} or {NAME}, so they are redrawn on every change to these
    ''' boxes.
    ''' </summary>
    Private Sub txtCall_TextChanged(sender As Object, e As EventArgs) Handles txtCall.TextChanged
        Call DisplayProfile(CurrentProfile)
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        Call DisplayProfile(CurrentProfile)
    End Sub

    ''' <summary>
    ''' Swallows keys so the profile can only be chosen from the list, not typed.
    ''' </summary>
    Private Sub tscomboProfile_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Shows a placeholder and a pink background while no profile is selected.
    ''' </summary>
    Private Sub tscomboProfile_Paint(sender As Object, e As EventArgs)
        If tscomboProfile.SelectedIndex = -1 Then
            tscomboProfile.Text = "-- Select Profile --"
            tscomboProfile.BackColor = Color.Pink
        Else
            tscomboProfile.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' Finds the list entry matching the combo text and makes it the active profile.
    ''' </summary>
    Private Sub tscomboProfile_SelectedIndexChanged(sender As Object, e As EventArgs)
        If Not IsNothing(ProfileList) Then
            For i As Integer = 0 To ProfileList.Length - 1
                ' Selecting a profile also applies its stored speed, when it has one (-1 marks none).
                If tscomboProfile.Text = ProfileList(i) Then
                    ActiveProfile = ProfileList(i)
                    Dim MsgText As String = ""
                    ' On a load error the user is told and a blank profile is shown, but
                    ' ActiveProfile keeps the selected name.
                    If Not GetProfile(ActiveProfile, CurrentProfile, MsgText) Then
                        MsgBox("Error getting profile data!" & vbCrLf & vbCrLf & MsgText, MsgBoxStyle.Exclamation, "PROFILE DATA ERROR!")
                        CurrentProfile.Initialize()
                    End If
                    DisplayProfile(CurrentProfile)
                    If CurrentProfile.Speed >= 5 Then SetCWspeed(CurrentProfile.Speed)
                    Exit For
                End If
            Next
        End If
        rtbBuffer.Focus()
    End Sub

    ''' <summary>
    ''' Connects the selected radio when there is no current radio, and otherwise asks the current
    ''' radio to connect again. The result is not checked; the next tick's colour shows the outcome.
    ''' </summary>
    Private Sub tstxtRadio_Click(sender As Object, e As EventArgs)
        If IsNothing(SSDR.CurrentRadio) Then
            SSDR.ConnectToRadio(SSDR.SelectedRadio, "")
        Else
            SSDR.CurrentRadio.Connect(Nothing)
        End If
    End Sub

    Private Sub tsudCWspeed_ValueChanged(sender As Object, e As EventArgs)
        ' The up-down keeps its value within 5–99, so only values in that range reach SetCWspeed
        ' from here.
        If Not IsStartUp Then SetCWspeed(tsudCWspeed.Value)
        rtbBuffer.Focus()
    End Sub

    Private Sub tsMain_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsMain.ItemClicked
        ' The timer is stopped and TopMost dropped while dialogs are open, so no sending happens
        ' and dialogs are not hidden behind the window. Both are restored at the end.
        tmrMain.Enabled = False
        Dim MsgText As String = ""
        MainWindowPosition = Me.Location
        Me.TopMost = False

        Select Case e.ClickedItem.Name
            Case "tsbtnAbout"
                Dim SaveTopMost As Boolean = Me.TopMost
                Me.TopMost = False
                Dim fAboutDonate As New AboutDonate(MyName, MyDataPath, My.Resources.ProgramLogo, MyVersion,
                                                    MyReleaseDate, MyCopyright, MyCompany, MyAuthor, MyWeb, False, False)
                Me.TopMost = SaveTopMost
                rtbBuffer.Focus()

            ' After editing, profiles are reloaded and the combo refilled. ActiveProfile is
            ' cleared and a blank profile shown, so SendMessage refuses to send until a profile is
            ' selected again.
            Case "tsbtnEditProfiles"
                dlgEditProfiles.ShowDialog()
                dlgEditProfiles.Dispose()
                If Not LoadProfiles(strProfilesFile, dsProfiles, ProfileList, MsgText) Then
                    Throw New System.ApplicationException("Error loading profiles!" & vbCrLf & vbCrLf & "ERROR:  " & MsgText)
                End If
                tscomboProfile.Items.Clear()
                If Not IsNothing(ProfileList) Then tscomboProfile.Items.AddRange(ProfileList)
                ActiveProfile = ""
                CurrentProfile.Initialize()
                DisplayProfile(CurrentProfile)
                rtbBuffer.Focus()

            Case "tsbtnHelp"
                ' Mono cannot open a document by its name; outside Windows the desktop's viewer opens it.
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    Process.Start("xdg-open", """" & MyDataPath & MyName & ".pdf""")
                Else
                    Process.Start(MyDataPath & MyName & ".pdf")
                End If
                rtbBuffer.Focus()

            Case "tsbtnOptions"
                dlgOptions.ShowDialog()
                dlgOptions.Dispose()
                ' OpenCOMport closes an open port first, so a port changed in Options is reopened
                ' with the new name and settings. A failure is only reported.
                If IsValidPortName(InputPort) Then
                    If Not OpenCOMport(comInput, InputPort, InputPortInfo, MsgText) Then MsgBox("Error opening input serial port!" & vbCrLf & vbCrLf & MsgText, MsgBoxStyle.Critical, "SERIAL PORT ERROR!")
                End If
                DisplayProfile(CurrentProfile)
                rtbBuffer.Focus()

            Case "tsbtnImmediate"
                ' Toggles line and immediate mode. The tick reads SendImmediately on every pass,
                ' so the change takes effect at once.
                SendImmediately = Not SendImmediately
                DisplaySendImmediately()
                rtbBuffer.Focus()
        End Select

        Me.TopMost = AlwaysOnTop
        tmrMain.Enabled = True
    End Sub

#End Region

    Private ReadOnly Property TitleText() As String
        Get
            ' Rebuilt on every read from MyName and MyVersion; the tick compares the title against
            ' it.
            TitleText = MyName & " by FENVEVIK" & " (v" & MyVersion & ")"
        End Get
    End Property

    '   CONVERT SSDR (ASCII DEFINED) CHARACTER TO HEX STRING (ON SCREEN)
    Private Function ASCIIhex(b As Byte) As String
        ' Control codes 0–31 and bytes 128–255 are shown as "<nn>" in decimal, with at least two
        ' digits. For example 7 gives "<07>" and 200 gives "<200>". Every other byte is shown as
        ' its character.
        If b >= 0 And b <= 31 Then
            ASCIIhex = "<" & Format(b, "00") & ">"
        ElseIf b >= 128 And b <= 255 Then
            ASCIIhex = "<" & Format(b, "00") & ">"
        Else
            ASCIIhex = Chr(b)
        End If
    End Function

    '	REPLACE MACROS ({CALL}, {NAME}, {MYCALL}) IN A CHARACTER STRING
    Private Function DisplayMacros(strInput As String) As String
        ' Used only for button labels. Replace compares case-sensitively here, unlike
        ' ProcessMacro, which upper-cases the macro before matching these three names.
        DisplayMacros = strInput
        DisplayMacros = Replace(DisplayMacros, "{CALL}", txtCall.Text)
        DisplayMacros = Replace(DisplayMacros, "{NAME}", txtName.Text)
        DisplayMacros = Replace(DisplayMacros, "{MYCALL}", MyCall)
    End Function

    Private Function EnteringProsign() As Boolean
        Dim iBackSlash As Integer = InStrRev(rtbBuffer.Text, "\")
        Dim iLength As Integer = rtbBuffer.Text.Length

        ' True while a backslash is among the last two characters, meaning the prosign letters are
        ' not yet complete. For example "CQ \A" has length 5 with the backslash at 4 > 3, so True;
        ' "CQ \AR" has length 6 with 4 > 4 false, so False.
        EnteringProsign = iBackSlash > 0 AndAlso iBackSlash > iLength - 2
    End Function

    ''' <summary>
    ''' Masking with &amp;HC0 keeps only bits 7–6. For example &amp;HC5 gives &amp;HC0, a status
    ''' change, while &amp;H85 gives &amp;H80, which IsSpeedPotChangeByte accepts.
    ''' </summary>
    Private Function IsStatusChangeByte(b As Byte) As Boolean
        '   PADDLE AND BUTTON CONTACTS, TRANSMIT CHANGES

        '   Format is B7-B6=11
        IsStatusChangeByte = ((b And &HC0) = &HC0)
    End Function

    Private Function IsSpeedPotChangeByte(b As Byte) As Boolean
        '   Speed control knob change

        '   Format is B7-B6=10
        IsSpeedPotChangeByte = ((b And &HC0) = &H80)
    End Function

    '   OPEN A SERIAL COMMUNICATIONS PORT
    Private Function OpenCOMport(ByRef comPort As Object, ByVal PortName As String,
                                 Optional ByVal PortInfo As strucCOMportInfo = Nothing,
                                 Optional ByRef ErrMsg As String = "") As Boolean
        ' comPort is late-bound. Any open port is closed before new settings are applied, the port
        ' is opened, and DTR and RTS are lowered after opening. The result is the port's IsOpen
        ' state; any exception returns False with the function name put in front of the message in
        ' ErrMsg.
        Try
            '   CLOSE PORT IF CURRENTLY OPEN
            If comPort.IsOpen Then comPort.Close()

            If IsNothing(PortInfo) Then
                PortInfo = Nothing
                PortInfo.Baud = 1200
                PortInfo.Parity = IO.Ports.Parity.None
                PortInfo.DataBits = 8
                PortInfo.StopBits = IO.Ports.StopBits.Two
            End If

            '   INITIALIZE SERIAL PORT
            comPort.PortName = PortName         ' Set the read/write port
            comPort.BaudRate = PortInfo.Baud     ' Set the read/write baud rate
            comPort.Parity = PortInfo.Parity     ' Set parity
            comPort.DataBits = PortInfo.DataBits ' Set data bits
            comPort.StopBits = PortInfo.StopBits ' Set stop bits
            comPort.Open()                      ' Open the connection to the device
            comPort.DtrEnable = False           ' Remove power (if present) from DTR pin
            comPort.RtsEnable = False           ' Remove power (if present) from RTS pin

            '   RETURN CONNECTION STATUS
            OpenCOMport = comPort.IsOpen

        Catch ex As System.Exception
            ErrMsg = "FUNCTION:  OpenCOMport -- " & ex.Message
            OpenCOMport = False
        End Try
    End Function

    ''' <summary>
    ''' Redraws the profile name and all message buttons. A Nothing or empty label gives a blank
    ''' button with a "not used" tooltip. Otherwise the label is shown with macros expanded, and the
    ''' tooltip shows the raw message text.
    ''' </summary>
    Private Sub DisplayProfile(Profile As strucProfile)
        Try
            Dim MsgNr As Short
            Dim strLabel As String
            Dim strToolTip As String

            Text = TitleText() & " -- " & CurrentProfile.Name

            '	FILL IN PROFILE NAME
            tscomboProfile.Text = Profile.Name

            '	FILL IN MESSAGE BUTTONS
            For MsgNr = 0 To NR_BUTTONS - 1
                If IsNothing(Profile.Messages(MsgNr).ButtonLabel) Then
                    strLabel = ""
                    strToolTip = "This message is not used in this profile."
                Else
                    If Profile.Messages(MsgNr).ButtonLabel.Length = 0 Then
                        strLabel = ""
                        strToolTip = "This message is not used in this profile."
                    Else
                        strLabel = DisplayMacros(Profile.Messages(MsgNr).ButtonLabel)
                        strToolTip = Profile.Messages(MsgNr).Message
                    End If
                End If
                ' Maps index 0–11 onto btnMessage01–btnMessage12; any other index matches no case
                ' and changes nothing.
                Select Case MsgNr
                    Case 0
                        btnMessage01.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage01, strToolTip)
                    Case 1
                        btnMessage02.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage02, strToolTip)
                    Case 2
                        btnMessage03.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage03, strToolTip)
                    Case 3
                        btnMessage04.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage04, strToolTip)
                    Case 4
                        btnMessage05.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage05, strToolTip)
                    Case 5
                        btnMessage06.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage06, strToolTip)
                    Case 6
                        btnMessage07.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage07, strToolTip)
                    Case 7
                        btnMessage08.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage08, strToolTip)
                    Case 8
                        btnMessage09.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage09, strToolTip)
                    Case 9
                        btnMessage10.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage10, strToolTip)
                    Case 10
                        btnMessage11.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage11, strToolTip)
                    Case 11
                        btnMessage12.Text = strLabel
                        ToolTip1.SetToolTip(btnMessage12, strToolTip)
                End Select
            Next

        Catch ex As System.Exception
            ' Any error while drawing ends the program after the message box.
            MsgBox(ex.TargetSite.ToString & ":  " & ex.Message, MsgBoxStyle.Critical, "UNEXPECTED ERROR!")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Shows the send mode in the input label and on the Immediate button; the same texts and
    ''' colours are set in SetupToolStrip.
    ''' </summary>
    Private Sub DisplaySendImmediately()
        If SendImmediately Then
            lblInput.Text = "Text to Send -- Each character is sent when typed."
            tsbtnImmediate.BackColor = Color.PaleGreen
            tsbtnImmediate.ToolTipText = "'Send Immediately' is on."
        Else
            '	'SendImmediately' IS OFF
            lblInput.Text = "Text to Send -- Press 'Enter' to send text."
            tsbtnImmediate.BackColor = Color.LightPink
            tsbtnImmediate.ToolTipText = "'Send Immediately' is off."
        End If
    End Sub

    '	PROCESS AUTO-INSERT MACROS ({CALL},{NAME},{MYCALL}) AND SPEED MACROS
    Private Sub ProcessMacro(ByRef strBuffer As String)
        ' SendBuffer passes rtbBuffer.Text ByRef. VB writes the changed string back to the
        ' property on return, so each call removes the macro from the buffer. Text macros are
        ' replaced by their text at the front of the buffer, so the following loop passes send it
        ' as ordinary characters.
        Dim i As Integer
        Dim strMacro As String
        Dim strSpeed As String

        '   CHECK FOR PROPER CLOSING OF MACRO
        i = InStr(strBuffer, "}")
        ' Without any "}" only the "{" is dropped, so SendBuffer still makes progress and sends
        ' the rest as plain text.
        If i = 0 Then
            strBuffer = Mid(strBuffer, 2)
            Exit Sub
        End If

        '	GET FULL MACRO STRING
        strMacro = Mid(strBuffer, 1, i)
        strBuffer = Mid(strBuffer, i + 1)

        '	EXPAND MACRO
        Select Case UCase(strMacro)
            Case "{CALL}"
                strBuffer = txtCall.Text & strBuffer
            Case "{NAME}"
                strBuffer = txtName.Text & strBuffer
            Case "{MYCALL}"
                strBuffer = MyCall & strBuffer
            Case Else
                strSpeed = ""
                Dim newSpeed As Integer = 0

                ' One- or two-digit absolute speeds, limited to 5–100. For example {SPEED3} sets
                ' 5. Only the radio's speed changes; CWspeed and CurrentSpeed keep the word-space
                ' timing at the base speed. Unknown macros are removed and nothing is sent for
                ' them.
                If strMacro Like "{SPEED#}" Or strMacro Like "{SPEED##}" Then
                    '   CHANGE SPEED
                    strSpeed = Replace(strMacro, "{SPEED", "")
                    strSpeed = Replace(strSpeed, "}", "")
                    newSpeed = CInt(strSpeed)
                    Select Case newSpeed
                        Case Is < 5
                            newSpeed = 5
                        Case Is > 100
                            newSpeed = 100
                    End Select

                    SSDR.CWX_Speed = newSpeed

                ElseIf strMacro Like "{SPEED+#}" Or strMacro Like "{SPEED+##}" Then

                    '   INCREASE SPEED
                    strSpeed = Replace(strMacro, "{SPEED+", "")
                    strSpeed = Replace(strSpeed, "}", "")
                    ' Relative changes start from the radio's current speed. For example at 25 wpm
                    ' {SPEED+10} gives 35, and {SPEED-30} gives -5, which is raised to 5.
                    newSpeed = SSDR.CWX_Speed + CInt(strSpeed)
                    If newSpeed > 100 Then newSpeed = 100
                    SSDR.CWX_Speed = newSpeed

                ElseIf strMacro Like "{SPEED-#}" Or strMacro Like "{SPEED-##}" Then

                    '   DECREASE SPEED
                    strSpeed = Replace(strMacro, "{SPEED-", "")
                    strSpeed = Replace(strSpeed, "}", "")
                    newSpeed = SSDR.CWX_Speed - CInt(strSpeed)
                    If newSpeed < 5 Then newSpeed = 5
                    SSDR.CWX_Speed = newSpeed
                ElseIf strMacro = "{SPEEDOFF}" Then
                    ' Returns the radio to the base speed set by SetCWspeed.
                    SSDR.CWX_Speed = CWspeed
                End If
        End Select
    End Sub

    '	PROCESS PROSIGNS ("\AA","\KN",etc)
    Private Sub ProcessProsign(ByRef strbuffer As String)
        ' Takes the first three characters, for example "\KN" from "\KN TEST", and puts Prosign's
        ' result in their place, here Prosign("\KN") & " TEST". The result is sent on later loop
        ' passes. The buffer is written back through ByRef as in ProcessMacro.
        Dim strProsign As String

        '   GET 3-CHARACTER PRO-SIGN STRING
        strProsign = Mid(strbuffer, 1, 3)

        '   PROCESS PRO-SIGN
        strbuffer = Prosign(strProsign) & Mid(strbuffer, 4)
    End Sub

    ''' <summary>
    ''' Edits one message of the current profile in place. OK stores the label and text, passes the
    ''' profile to SaveProfile, and redraws the buttons. Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub QuickEditMessage(MsgNr As Integer)
        dlgEditMessage.MessageLabel = CurrentProfile.Messages(MsgNr).ButtonLabel
        dlgEditMessage.MessageText = CurrentProfile.Messages(MsgNr).Message
        If dlgEditMessage.ShowDialog = DialogResult.OK Then
            CurrentProfile.Messages(MsgNr).ButtonLabel = dlgEditMessage.MessageLabel
            CurrentProfile.Messages(MsgNr).Message = dlgEditMessage.MessageText
            Call SaveProfile(modMorseKeyer6K.CurrentProfile, dsProfiles, "")
            Call DisplayProfile(CurrentProfile)
        End If
    End Sub

#Region " SEND BUFFER CONTENTS TO RADIO "

    ''' <summary>
    ''' Sends the whole buffer before returning, removing one item from the front on each pass. The
    ''' timer's state on entry is restored at the end. Text typed or queued during the DoEvents
    ''' waits is appended to the buffer and sent by this same loop.
    ''' </summary>
    Private Sub SendBuffer()
        Dim SaveTimerState As Boolean = tmrMain.Enabled
        tmrMain.Enabled = False

        Dim strChar As String = ""
        ' The CW button stays khaki while sending.
        tsbtnCW.BackColor = Color.Khaki
        '   CLEAN-UP TEXT BUFFER
        rtbBuffer.Text = Trim(rtbBuffer.Text)

        '   PROCESS CONTENTS OF TEXT BUFFER (UNTIL EMPTY... THEN, WAIT FOR MORE INPUT)
        Me.Refresh()

        ' Trim removes the leading space SendMessage adds when the buffer was empty, so sending
        ' does not start with a word-space pause.
        Do While rtbBuffer.Text.Length > 0
            strChar = Mid(rtbBuffer.Text, 1, 1)
            Select Case strChar
                ' Prosigns and macros rewrite the front of the buffer instead of sending; the
                ' refresh shows the rewritten text.
                Case "\"     '   PRO-SIGNS
                    ProcessProsign(rtbBuffer.Text)
                    Me.Refresh()
                Case "{"    '   MACROS
                    ProcessMacro(rtbBuffer.Text)
                    Me.Refresh()
                Case " "    '   DEFINE WORDSPACE
                    '   NOTE:  REGULAR CHARACTER SPACING IS PROVIDED AUTOMATICALLY...
                    '          THE SSDR HANDLES INTER-CHARACTER ('1') BIT SPACING
                    '   WORDSPACE = 7 * DIT (INCLUDING INTER-CHARACTER SPACE)
                    Dim TimeInterval As Single = 1200 / CurrentSpeed
                    ' A dit lasts 1200 / wpm ms; for example at 20 wpm that is 60 ms, giving a 420
                    ' ms pause. Thread.Sleep blocks the UI thread, so no keys, including Escape,
                    ' are handled during the pause.
                    System.Threading.Thread.Sleep(CInt(7 * TimeInterval))
                    rtbBuffer.Text = Mid(rtbBuffer.Text, 2)
                Case Else    '   REGULAR CHARACTER
                    '   SEND VALID CHARACTER...
                    If IsValidChar(strChar) Then

                        '   Call SSDR library to send character
                        SSDR.CharacterSent = False
                        ' CharacterSent is cleared before sending so a confirmation left over from
                        ' the previous character cannot end this wait.
                        SSDR.CurrentCWX.Send(strChar)

                        '   Wait for confirmation that character was sent.
                        '   Setup timeout value to prevent program lock
                        '   if radio request fails
                        Dim TimeoutTime As Date = Now + New TimeSpan(0, 0, 2)
                        ' Holds whether the confirmation arrived or the buffer was emptied; the
                        ' loop also ends after the 2 s timeout.
                        Dim DoneWaiting As Boolean

                        ' DoEvents lets the radio's confirmation and user input be processed.
                        ' Escape runs StopSending, which empties rtbBuffer and so ends the wait.
                        Do
                            Application.DoEvents()
                            DoneWaiting = SSDR.CharacterSent OrElse rtbBuffer.Text.Length = 0
                        Loop Until DoneWaiting Or Now > TimeoutTime
                        ' Cleared again so the confirmation for this character does not carry over
                        ' to the next one.
                        SSDR.CharacterSent = False

                        ' The character is removed whether it was confirmed or timed out, so a
                        ' silent radio costs 2 s per character but never stalls the loop.
                        rtbBuffer.Text = Mid(rtbBuffer.Text, 2)

                    Else

                        '   CHARACTER NOT RECOGNIZED IN ASCII DEFINITION FILE
                        '   Remove from buffer (just ignore character)
                        rtbBuffer.Text = Mid(rtbBuffer.Text, 2)
                    End If
            End Select
        Loop

        tsbtnCW.BackColor = SystemColors.Control

        ' Restores the timer state saved on entry; a call from the tick restores it as off, and
        ' the tick re-enables it itself.
        tmrMain.Enabled = SaveTimerState
    End Sub

#End Region

#Region " SEND MESSAGE TO RADIO "

    ''' <summary>
    ''' Queues one stored message from the current profile. The tick that follows does the actual
    ''' sending.
    ''' </summary>
    Private Sub SendMessage(MsgNr As Short)
        Dim strMsg As String

        Try
            '   Check if any profiles are loaded -- if no, then profile has not been selected or created
            If ActiveProfile = "" Then
                ' Without an active profile nothing is queued and CurrentMessage is left
                ' unchanged.
                MsgBox("You must select a profile before trying to send a message!", MsgBoxStyle.Exclamation, "NO PROFILE")
                Exit Sub
            End If

            '   GET NEXT MESSAGE FROM CURRENT PROFILE
            CurrentMessage = MsgNr
            ' CurrentMessage is set before the text is queued, so the button is highlighted and
            ' can stop it. It returns to NO_MESSAGE once the tick has sent the buffer.
            strMsg = CurrentProfile.Messages(MsgNr).Message

            '   SEND STRING TO CW TEXT BUFFER
            If strMsg.Length > 0 Then
                ' The space separates the message from text already in the buffer.
                rtbBuffer.Text = rtbBuffer.Text & " " & strMsg
                OKtoSend = True
            End If

        Catch ex As System.Exception
            MsgBox(ex.TargetSite.ToString & ":  " & ex.Message, MsgBoxStyle.Critical, "UNEXPECTED ERROR!")
            End
        End Try
    End Sub

#End Region

    Private Sub SetCWspeed(intSpeed As Integer)
        ' Only the up-down display is held to its 5–99 range. CWspeed, the radio and CurrentSpeed
        ' take intSpeed as given; for example 3 shows 5 but the other three are set to 3.
        tsudCWspeed.Value = Math.Min(Math.Max(intSpeed, tsudCWspeed.Minimum), tsudCWspeed.Maximum)
        CWspeed = intSpeed
        SSDR.CWX_Speed = intSpeed
        CurrentSpeed = intSpeed
    End Sub

    ''' <summary>
    ''' Creates the toolstrip items in code and wires their handlers. It must run after ProfileList
    ''' is loaded so the combo can be filled, and before anything uses tstxtRadio or tsudCWspeed.
    ''' </summary>
    Private Sub SetupToolStrip()
        tstxtRadio = New ToolStripTextBox()
        tstxtRadio.Name = "tstxtRadio"
        tstxtRadio.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        tstxtRadio.Alignment = ToolStripItemAlignment.Left
        tstxtRadio.Size = New Size(144, 22)
        ' Mono sizes a tool strip text box by its text; the minimum keeps the width above.
        tstxtRadio.TextBox.MinimumSize = New Size(144, 0)
        tstxtRadio.TextBoxTextAlign = HorizontalAlignment.Center
        tstxtRadio.ReadOnly = True
        tstxtRadio.Text = ""
        tstxtRadio.ToolTipText = "Radio connection status."
        ' The click comes from the text box the item hosts: Mono raises no Click on the item itself.
        AddHandler tstxtRadio.TextBox.Click, AddressOf Me.tstxtRadio_Click
        Dim tsSep1 As New ToolStripSeparator

        tscomboProfile = New ToolStripComboBox()
        tscomboProfile.Name = "tscomboProfile"
        tscomboProfile.ToolTipText = "Select profile"
        tscomboProfile.ComboBox.Items.Clear()
        If Not IsNothing(modMorseKeyer6K.ProfileList) Then tscomboProfile.Items.AddRange(modMorseKeyer6K.ProfileList)
        ' The combo handlers are attached with AddHandler because these items are created here
        ' rather than as declared fields with Handles clauses.
        AddHandler tscomboProfile.SelectedIndexChanged, AddressOf Me.tscomboProfile_SelectedIndexChanged
        AddHandler tscomboProfile.KeyPress, AddressOf Me.tscomboProfile_KeyPress
        AddHandler tscomboProfile.Paint, AddressOf Me.tscomboProfile_Paint

        tsbtnCW = New ToolStripButton()
        tsbtnCW.Name = "tsbtnCW"
        tsbtnCW.DisplayStyle = ToolStripItemDisplayStyle.Text
        tsbtnCW.Text = "CW"
        tsbtnCW.ForeColor = Color.Black
        tsbtnCW.BackColor = Color.WhiteSmoke
        tsbtnCW.ToolTipText = ""

        '   CW SPEED CONTROL
        tslblCWspeed = New ToolStripLabel("Speed =")
        tslblCWspeed.Name = "tslblCWspeed"
        tslblCWspeed.DisplayStyle = ToolStripItemDisplayStyle.Text

        tsudCWspeed = New ToolStripNumericUpDown()
        ' The handler is attached before Value is set, so setting Value can raise it; IsStartUp
        ' keeps that from reaching SetCWspeed.
        AddHandler tsudCWspeed.ValueChanged, AddressOf Me.tsudCWspeed_ValueChanged
        tsudCWspeed.Name = "tsudCWspeed"
        tsudCWspeed.Minimum = 5
        tsudCWspeed.Maximum = 99
        tsudCWspeed.Value = Math.Min(Math.Max(CWspeed, tsudCWspeed.Minimum), tsudCWspeed.Maximum)
        tsudCWspeed.ToolTipText = "Set MorseKeyerEL CW speed in words per minute (wpm),"
        Dim tsSep3 As ToolStripSeparator = New ToolStripSeparator()

        Dim tsSep4 As New ToolStripSeparator

        tsbtnImmediate = New ToolStripButton()
        tsbtnImmediate.Name = "tsbtnImmediate"
        tsbtnImmediate.DisplayStyle = ToolStripItemDisplayStyle.Text
        tsbtnImmediate.Text = "Immediate"
        ' Gives the same result as DisplaySendImmediately, which Load also calls later.
        If SendImmediately Then
            lblInput.Text = "Text to Send -- Each character is sent when typed."
            tsbtnImmediate.BackColor = Color.PaleGreen
            tsbtnImmediate.ToolTipText = "'Send Immediately' is on."
        Else
            lblInput.Text = "Text to Send -- Press 'Enter' to send text."
            tsbtnImmediate.BackColor = Color.LightPink
            tsbtnImmediate.ToolTipText = "'Send Immediately' is off."
        End If

        Dim tsSep5 As New ToolStripSeparator
        Dim tsSep6 As New ToolStripSeparator

        tsbtnEditProfiles = New ToolStripButton()
        tsbtnEditProfiles.Name = "tsbtnEditProfiles"
        tsbtnEditProfiles.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        tsbtnEditProfiles.Image = My.Resources.pencil_yellow
        tsbtnEditProfiles.Text = "Profiles"
        tsbtnEditProfiles.ToolTipText = "Edit profiles."
        tsbtnEditProfiles.Alignment = ToolStripItemAlignment.Right

        tsbtnOptions = New ToolStripButton()
        tsbtnOptions.Name = "tsbtnOptions"
        tsbtnOptions.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        tsbtnOptions.Image = My.Resources.tools_orange
        tsbtnOptions.Text = "Options"
        tsbtnOptions.ToolTipText = "Change program options."
        tsbtnOptions.Alignment = ToolStripItemAlignment.Right

        tsbtnHelp = New ToolStripButton()
        tsbtnHelp.Name = "tsbtnHelp"
        tsbtnHelp.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        tsbtnHelp.Image = My.Resources.help_olive
        tsbtnHelp.Text = "Help"
        tsbtnHelp.ToolTipText = "Display on-screen help."
        tsbtnHelp.Alignment = ToolStripItemAlignment.Right

        tsbtnAbout = New ToolStripButton()
        tsbtnAbout.Name = "tsbtnAbout"
        tsbtnAbout.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
        tsbtnAbout.Image = My.Resources.info_blue
        tsbtnAbout.Text = "About"
        tsbtnAbout.ToolTipText = "Display program information."
        tsbtnAbout.Alignment = ToolStripItemAlignment.Right

        ' The array order sets the order of the left-aligned items; the four buttons with Right
        ' alignment are placed at the right end of the strip.
        tsMain.Items.AddRange(New ToolStripItem() {tstxtRadio, tsSep1, tscomboProfile,
                                                   tsSep3, tsbtnCW, tsSep4, tslblCWspeed,
                                                   tsudCWspeed, tsSep5, tsbtnImmediate,
                                                   tsbtnAbout, tsbtnHelp, tsSep6,
                                                   tsbtnEditProfiles, tsbtnOptions})
        tsMain.GripStyle = ToolStripGripStyle.Hidden
    End Sub

#Region " STOP SENDING "

    ''' <summary>
    ''' Emptying rtbBuffer first ends a SendBuffer wait that is in progress and makes its loop exit.
    ''' The radio's CW buffer is then cleared so queued characters are not keyed.
    ''' </summary>
    Private Sub StopSending()
        Try
            '   Clear radio CW buffer
            rtbBuffer.Text = ""
            SSDR.CurrentCWX.ClearBuffer()

            ' Both message states are cleared, so no highlight remains and the tick queues no
            ' further repeat.
            CurrentMessage = NO_MESSAGE
            RepeatMessage = NO_MESSAGE

        Catch ex As System.Exception
            MsgBox(ex.TargetSite.ToString & ":  " & ex.Message, MsgBoxStyle.Critical, "UNEXPECTED ERROR!")
            ' Errors are logged before the program ends.
            LogException(ex, True)
            End
        End Try
    End Sub

#End Region

End Class
