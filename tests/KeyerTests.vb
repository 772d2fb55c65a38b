Imports System.IO
Imports System.Threading

''' <summary>The keyer's jobs, done on the main window as a user does them, with the stand-in radio.</summary>
<Collection("Program")>
Public Class KeyerTests

    ''' <summary>
    ''' Typing alone must key nothing. The buffer shows the text upper-cased and without the '#',
    ''' which is outside the set IsValidChar accepts (see PortNamesPortInfoAndValidCharacters).
    ''' Enter then keys the letters and empties the buffer.
    ''' </summary>
    <Fact>
    Public Sub TypedTextIsSentOnEnter()
        Dim k As frmMorseKeyer6K = Ready()
        OnUI(Sub() TypeText(k, "cq test#"))
        ' The pause gives the keyer time to send anything it would send without Enter, so the
        ' empty result at the next line means something.
        Thread.Sleep(300)
        Assert.Equal("", TakeKeyed())
        OnUI(Sub()
                 Assert.Equal("CQ TEST", k.rtbBuffer.Text)
                 Press(k, Keys.Enter)
             End Sub)
        ' The space is not among the keyed characters, so the expected text runs the two words
        ' together.
        Assert.Equal("CQTEST", KeyedUntil("CQTEST"))
        ' The buffer is emptied only after its text has gone out, so the test polls for it rather
        ' than checking at once.
        Assert.True(WaitFor(Function() k.rtbBuffer.Text = ""))
    End Sub

    <Fact>
    Public Sub WordSpaceWaitsSevenDitsAtTheCurrentSpeed()
        Dim k As frmMorseKeyer6K = Ready()
        ' Took sets the buffer and times the SendBuffer handler on the UI thread. The elapsed time
        ' can include the word-space wait only because the handler is still running while that
        ' wait lasts.
        Dim Took = Function(text As String) As Long
                       Dim Clock As New Diagnostics.Stopwatch
                       OnUI(Sub()
                                k.rtbBuffer.Text = text
                                Clock.Start()
                                Fire(k, "SendBuffer")
                                Clock.Stop()
                            End Sub)
                       Return Clock.ElapsedMilliseconds
                   End Function
        ' At 20 wpm a dit lasts 60 ms: each E keys for four dits (its dit and the gap after it) and
        ' the word space waits seven, 900 ms in all, which only the word space's wait can make up.
        ' The window's own work and a busy machine add to it.
        OnUI(Sub() Field(Of ToolStripNumericUpDown)(k, "tsudCWspeed").Value = 20)
        ' Taking the fastest of three runs strips most of the machine's own delays. The lower
        ' bound sits just under the 900 ms sum, and the upper bound leaves room for the window's
        ' work.
        Assert.InRange(Enumerable.Range(1, 3).Min(Function(i) Took("E E")), 890, 2000)
        ' Each of the three runs of "E E" keys two E's, six in all. The spaces themselves are
        ' never keyed.
        Assert.Equal("EEEEEE", TakeKeyed())
    End Sub

    <Fact>
    Public Sub SendImmediatelySendsEachCharacterAsTypedAndIsSaved()
        Dim k As frmMorseKeyer6K = Ready()
        ' Each click on the button flips the mode and stores it at once. The saved setting is read
        ' back after each click, as True and then False.
        OnUI(Sub() Click(k, "tsbtnImmediate"))
        Assert.Equal("True", Saved("SendImmediately"))
        OnUI(Sub() TypeText(k, "e"))
        ' In this mode a single typed character is keyed without Enter.
        Assert.Equal("E", KeyedUntil("E"))
        OnUI(Sub()
                 Click(k, "tsbtnImmediate")
                 ' Turning the mode off puts the prompt back to the Enter wording.
                 Assert.Equal("Text to Send -- Press 'Enter' to send text.", k.lblInput.Text)
             End Sub)
        Assert.Equal("False", Saved("SendImmediately"))
    End Sub

    <Fact>
    Public Sub ProsignsAreSentAsTheirCharacters()
        Dim k As frmMorseKeyer6K = Ready()
        OnUI(Sub()
                 ' Each prosign is a backslash and two letters, typed in lower case and shown
                 ' upper-cased. Each is keyed as one character: AR gives '+', BK '&', BT '=', DN
                 ' '/', KN '(' and SK '$'. The space after \AR is not keyed.
                 TypeText(k, "\ar \bk\bt\dn\kn\sk")
                 Assert.Equal("\AR \BK\BT\DN\KN\SK", k.rtbBuffer.Text)
                 Press(k, Keys.Enter)
             End Sub)
        Assert.Equal("+&=/($", KeyedUntil("+&=/($"))
    End Sub

    <Fact>
    Public Sub MacrosAreFilledInAndSetTheSpeed()
        Dim k As frmMorseKeyer6K = Ready()
        OnUI(Sub()
                 ' {CALL} and {NAME} are taken from these two boxes. {MYCALL} is taken from the
                 ' stored call, W1ABC here.
                 k.txtCall.Text = "K1XYZ"
                 k.txtName.Text = "BOB"
                 TypeText(k, "{call} {name} {mycall}{speed+5}e")
                 Press(k, Keys.Enter)
             End Sub)
        ' KeyedUntil waits for the given tail and returns all that was keyed, so the expected text
        ' here is longer than its argument. The spaces between macros are not keyed.
        Assert.Equal("K1XYZBOBW1ABCE", KeyedUntil("W1ABCE"))
        ' The starting speed is 60, so {speed+5} leaves the radio at 65 while this text is sent.
        Assert.Equal(65, SSDR.CWX_Speed)
        OnUI(Sub()
                 TypeText(k, "{speedoff}e")
                 Press(k, Keys.Enter)
             End Sub)
        KeyedUntil("E")
        ' {speedoff} returns the radio to the 60 it had before the relative change.
        Assert.Equal(60, SSDR.CWX_Speed)
    End Sub

    <Fact>
    Public Sub SpeedMacrosKeepToFiveToAHundredAndAnUnclosedBraceIsDropped()
        Dim k As frmMorseKeyer6K = Ready()
        Dim Expand = Function(text As String) As String
                         Dim Result As String = Nothing
                         ' ProcessMacro is private, so it is reached by name through Fire. Element
                         ' 0 of what Fire returns is taken as the expanded text.
                         OnUI(Sub() Result = CStr(Fire(k, "ProcessMacro", text)(0)))
                         Return Result
                     End Function
        ' An absolute speed below the floor is raised to 5. The macro itself leaves nothing in the
        ' text, so only "X" remains.
        Assert.Equal("X", Expand("{SPEED3}X"))
        Assert.Equal(5, SSDR.CWX_Speed)
        Expand("{SPEED95}")
        ' A relative step past the ceiling is clamped: 95 + 10 = 105 gives 100.
        Expand("{SPEED+10}")
        Assert.Equal(100, SSDR.CWX_Speed)
        ' A relative step below the floor is clamped too: 100 - 99 = 1 gives 5.
        Expand("{SPEED-99}")
        Assert.Equal(5, SSDR.CWX_Speed)
        ' An absolute speed above 100 is not clamped as the low value was. The macro expands to
        ' nothing and the speed stays at the 5 set before.
        Assert.Equal("", Expand("{SPEED150}"))
        Assert.Equal(5, SSDR.CWX_Speed)
        Expand("{SPEEDOFF}")
        Assert.Equal(60, SSDR.CWX_Speed)
        ' Without a closing brace the text is not treated as a macro. Only the brace is dropped,
        ' and "CALL K1" goes through as plain text.
        Assert.Equal("CALL K1", Expand("{CALL K1"))
    End Sub

    <Fact>
    Public Sub StoredMessagesAreSentByKeyAndButtonOnlyWithAProfile()
        Dim k As frmMorseKeyer6K = Ready()
        ' F1 sends stored message 1 of the active profile. Its text is {MYCALL} (see the end of
        ' QuickEditStoresLabelAndTextInTheProfile), so it keys W1ABC.
        OnUI(Sub() Press(k, Keys.F1))
        Assert.Equal("W1ABC", KeyedUntil("W1ABC"))
        ' The same key or button while its message is being sent would stop it instead.
        Dim Sent As Func(Of Boolean) = Function() Field(Of Short)(k, "CurrentMessage") = -1
        ' CurrentMessage holds -1 while no stored message is being sent. Waiting for that keeps
        ' the next trigger from landing as a stop.
        Assert.True(WaitFor(Sent))
        ' A left click on the first message button does the same as F1.
        OnUI(Sub() ClickMessage(k, k.btnMessage01, MouseButtons.Left))
        Assert.Equal("W1ABC", KeyedUntil("W1ABC"))
        Assert.True(WaitFor(Sent))

        OnUI(Sub() ActiveProfile = "")
        ' With no active profile the key press opens a modal box. The press is therefore made
        ' through Later, and Shown waits for the box titled NO PROFILE.
        Later(Sub() Press(k, Keys.F1))
        Dim Box As Form = Shown(Of Form)(Function(f) f.Text = "NO PROFILE")
        OnUI(Sub() Box.AcceptButton.PerformClick())
        Thread.Sleep(500)
        ' Half a second after the box is answered, nothing has been keyed and no message is marked
        ' as current.
        Assert.Equal("", TakeKeyed())
        OnUI(Sub() Assert.Equal(-1S, Field(Of Short)(k, "CurrentMessage")))
    End Sub

    <Fact>
    Public Sub EscAbortOrTheSameKeyStopsSending()
        Dim k As frmMorseKeyer6K = Ready()
        ' At 20 wpm the message takes long enough that each stop comes while it is still being
        ' keyed.
        OnUI(Sub() Field(Of ToolStripNumericUpDown)(k, "tsudCWspeed").Value = 20)
        ' The three ways tried are Escape, the Abort button, and F1 pressed again while its own
        ' message is running.
        Dim Stops As Action(Of frmMorseKeyer6K)() = {Sub(f) Press(f, Keys.Escape), Sub(f) f.btnAbort.PerformClick(), Sub(f) Press(f, Keys.F1)}
        For Each StopNow As Action(Of frmMorseKeyer6K) In Stops
            OnUI(Sub() Press(k, Keys.F1))
            ' Each stop is tried only once the first letter has started, so it interrupts a
            ' message in progress.
            KeyedUntil("W")
            OnUI(Sub() StopNow(k))
            OnUI(Sub()
                     ' A stop takes effect at once: the buffer is emptied and no message is marked
                     ' as current, checked on the same UI pass as the stop.
                     Assert.Equal("", k.rtbBuffer.Text)
                     Assert.Equal(-1S, Field(Of Short)(k, "CurrentMessage"))
                 End Sub)
            Thread.Sleep(1500)
            ' One character may already be under way when the stop comes, so at most one more may
            ' show up in the 1.5 s that follow.
            Assert.True(TakeKeyed().Length <= 1)
        Next
    End Sub

    <Fact>
    Public Sub RepeatResendsAfterTheDelayUntilStopped()
        Dim k As frmMorseKeyer6K = Ready()
        OnUI(Sub()
                 ' Repeat is switched on with a delay of 1. Alt with F1 starts the message in
                 ' repeat mode.
                 RepeatOn = True
                 RepeatDelay = 1
                 Press(k, Keys.F1 Or Keys.Alt)
             End Sub)
        ' Seeing the call twice shows that the message was sent again after the delay.
        Assert.Equal("W1ABCW1ABC", KeyedUntil("W1ABCW1ABC"))
        OnUI(Sub() Press(k, Keys.Escape))
        Quiet()
        ' The pause is long enough that a repeat still scheduled would have started keying.
        Thread.Sleep(1500)
        Assert.Equal("", TakeKeyed())

        ' A right click on the button starts repeat mode just as Alt+F1 does. A second right click
        ' at 165 stops it.
        OnUI(Sub() ClickMessage(k, k.btnMessage01, MouseButtons.Right))
        Assert.Equal("W1ABCW1ABC", KeyedUntil("W1ABCW1ABC"))
        OnUI(Sub() ClickMessage(k, k.btnMessage01, MouseButtons.Right))
        Quiet()
        Thread.Sleep(1500)
        Assert.Equal("", TakeKeyed())
    End Sub

    <Fact>
    Public Sub QuickEditStoresLabelAndTextInTheProfile()
        Dim k As frmMorseKeyer6K = Ready()
        ' Ctrl with F2 opens the quick editor for stored message 2. The editor is modal, so it is
        ' opened through Later and found with Shown.
        Later(Sub() Press(k, Keys.F2 Or Keys.Control))
        Dim Editor As dlgEditMessage = Shown(Of dlgEditMessage)()
        OnUI(Sub()
                 ' A left-drag that starts on a label moves the window as far as the pointer goes;
                 ' once the form has the mouse, the moves come to it in its own coordinates.
                 Dim Start As Point = Editor.Location
                 ' The mouse-down comes at (10, 5) in the label's own coordinates. Adding the
                 ' label's location gives the same point in the form's coordinates, which the
                 ' later moves use.
                 Dim Grab As Point = Editor.lblMessage.Location + New Size(10, 5)
                 Raise(Editor.lblMessage, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 5, 0))
                 Raise(Editor, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, Grab.X + 4, Grab.Y - 3, 0))
                 Raise(Editor, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, Grab.X + 4, Grab.Y - 3, 0))
                 ' The pointer moved by (+4, -3) from the grab point, and the window moves by
                 ' exactly that much.
                 Assert.Equal(Start + New Size(4, -3), Editor.Location)
                 Editor.MessageLabel = "TU"
                 Editor.MessageText = "TU \SK"
                 Editor.btnSave.PerformClick()
             End Sub)
        ' The main window shows the new label on button 2 once saving has finished, so the test
        ' polls for it.
        Assert.True(WaitFor(Function() k.btnMessage02.Text = "TU"))
        Dim Profile As New modMorseKeyer6K.strucProfile
        OnUI(Sub()
                 ' The profiles are read back from the file, so the assertions below check what
                 ' was written to disk and not only memory.
                 Assert.True(LoadProfiles(strProfilesFile, dsProfiles, ProfileList))
                 Assert.True(GetProfile("Default", Profile))
             End Sub)
        ' Messages is zero-based: Messages(1) is button 2, which was edited, and Messages(0) is
        ' left as it was.
        Assert.Equal("TU \SK", Profile.Messages(1).Message)
        Assert.Equal("{MYCALL}", Profile.Messages(0).Message)
    End Sub

    ''' <summary>Stores the profile, and has the window read the list again as it does after the profiles editor.</summary>
    Private Shared Sub AddProfile(k As frmMorseKeyer6K, name As String, speed As Integer, label As String, message As String)
        Dim Profile As New modMorseKeyer6K.strucProfile
        Profile.Initialize()
        Profile.Name = name
        Profile.Speed = speed
        Profile.Messages(0).ButtonLabel = label
        Profile.Messages(0).Message = message
        OnUI(Sub()
                 ' The profile is saved and the shared list is loaded again. Opening and closing
                 ' the profiles editor is then what makes the main window refresh its list.
                 Assert.True(SaveProfile(Profile, dsProfiles))
                 Assert.True(LoadProfiles(strProfilesFile, dsProfiles, ProfileList))
             End Sub)
        Later(Sub() Click(k, "tsbtnEditProfiles"))
        Dim Editor As dlgEditProfiles = Shown(Of dlgEditProfiles)()
        OnUI(Sub() Editor.btnExitProfileEditor.PerformClick())
        ' The refresh happens after the editor closes, so the test waits until the combo box lists
        ' the new name.
        Assert.True(WaitFor(Function() Field(Of ToolStripComboBox)(k, "tscomboProfile").Items.Contains(name)))
    End Sub

    <Fact>
    Public Sub ChoosingAProfileShowsItsMessagesAndAppliesItsSpeed()
        Dim k As frmMorseKeyer6K = Ready()
        ' Contest has a speed of 35. Ragchew has -1, which the profiles editor stores when the
        ' profile has no speed of its own (see ProfilesEditorAddsEditsDiscardsAndDeletes).
        AddProfile(k, "Contest", 35, "CQ {MYCALL}", "CQ TEST {MYCALL}")
        AddProfile(k, "Ragchew", -1, "QRL?", "QRL?")
        OnUI(Sub()
                 Field(Of ToolStripComboBox)(k, "tscomboProfile").SelectedItem = "Contest"
                 ' The button label has its macros filled in, but the tooltip shows the message
                 ' text unexpanded. Buttons with no stored message are left blank.
                 Assert.Equal("CQ W1ABC", k.btnMessage01.Text)
                 Assert.Equal("CQ TEST {MYCALL}", k.ToolTip1.GetToolTip(k.btnMessage01))
                 Assert.Equal("", k.btnMessage02.Text)
                 Assert.Equal(35, SSDR.CWX_Speed)
                 Field(Of ToolStripComboBox)(k, "tscomboProfile").SelectedItem = "Ragchew"
                 Assert.Equal("QRL?", k.btnMessage01.Text)
             End Sub)
        Assert.Equal("Ragchew", Saved("ActiveProfile"))
        ' Ragchew's -1 leaves the radio at the 35 set by Contest. Choosing a profile is stored as
        ' ActiveProfile.
        Assert.Equal(35, SSDR.CWX_Speed)
        OnUI(Sub()
                 TypeText(k, "e e")
                 Press(k, Keys.Enter)
             End Sub)
        Assert.Equal("EE", KeyedUntil("EE"))
    End Sub

    <Fact>
    Public Sub ToolbarSpeedSetsTheRadioAndIsSaved()
        Dim k As frmMorseKeyer6K = Ready()
        ' A single change on the toolbar both sets the radio's CW speed and stores the setting.
        OnUI(Sub() Field(Of ToolStripNumericUpDown)(k, "tsudCWspeed").Value = 42)
        Assert.Equal(42, SSDR.CWX_Speed)
        Assert.Equal("42", Saved("CWspeed"))
    End Sub

    <Fact>
    Public Sub ProfilesEditorAddsEditsDiscardsAndDeletes()
        Dim k As frmMorseKeyer6K = Ready()
        Later(Sub() Click(k, "tsbtnEditProfiles"))
        Dim Editor As dlgEditProfiles = Shown(Of dlgEditProfiles)()
        Dim Stored As New modMorseKeyer6K.strucProfile
        OnUI(Sub()
                 ' Entry 0 of the list is a new profile, shown as "<untitled>".
                 Editor.cboSelectProfile.SelectedIndex = 0
                 Assert.Equal("<untitled>", Editor.txtProfileName.Text)
                 Editor.txtProfileName.Text = "Sprint"
                 ' btnMessage03 picks the third message, which is stored as Messages(2).
                 Editor.btnMessage03.PerformClick()
                 Editor.txtButtonLabel.Text = "5NN"
                 Editor.rtbMessage.Text = "5NN TU"
                 Editor.udSpeed.Value = 33
                 ' Save writes the profile at once, so GetProfile can read it back straight away.
                 Editor.btnSaveProfile.PerformClick()
                 Assert.True(GetProfile("Sprint", Stored))
                 Assert.Equal(33, Stored.Speed)
                 Assert.Equal("5NN", Stored.Messages(2).ButtonLabel)
                 Assert.Equal("5NN TU", Stored.Messages(2).Message)

                 ' Choosing the profile again loads its stored messages into the editor before the
                 ' next change.
                 Editor.cboSelectProfile.SelectedItem = "Sprint"
                 Editor.btnMessage03.PerformClick()
                 Assert.Equal("5NN TU", Editor.rtbMessage.Text)
                 Editor.rtbMessage.Text = "NIL"
                 ' Discard drops the unsaved "NIL", so the stored text is still "5NN TU".
                 Editor.btnDiscardChanges.PerformClick()
                 Assert.True(GetProfile("Sprint", Stored))
                 Assert.Equal("5NN TU", Stored.Messages(2).Message)

                 Editor.cboSelectProfile.SelectedItem = "Sprint"
                 ' With default speed unchecked, the profile is saved with speed -1. When it is
                 ' loaded again the speed box is disabled.
                 Editor.chkDefaultSpeed.Checked = False
                 Editor.btnSaveProfile.PerformClick()
                 Assert.True(GetProfile("Sprint", Stored))
                 Assert.Equal(-1, Stored.Speed)
                 Editor.cboSelectProfile.SelectedItem = "Sprint"
                 Assert.False(Editor.udSpeed.Enabled)
             End Sub)
        ' Delete asks for confirmation in a modal box, so it is started through Later and answered
        ' through Shown.
        Later(Sub() Editor.btnDeleteProfile.PerformClick())
        Dim Box As Form = Shown(Of Form)(Function(f) f.Text = "CONFIRM PROFILE DELETE")
        OnUI(Sub() Box.AcceptButton.PerformClick())
        Assert.True(WaitFor(Function() Not Editor.cboSelectProfile.Items.Contains("Sprint")))
        Dim Buttons As DataSet = Nothing
        OnUI(Sub()
                 Editor.btnExitProfileEditor.PerformClick()
                 Assert.True(LoadXMLdata(strProfilesFile, Buttons))
             End Sub)
        ' The Buttons table in the file keeps no row that names the deleted profile.
        Assert.Empty(Buttons.Tables("Buttons").Select("ProfileName = 'Sprint'"))
        ' The window reads the list again once the editor has closed, and then no profile is active.
        Assert.True(WaitFor(Function() ActiveProfile = ""))
        Assert.False(Field(Of ToolStripComboBox)(k, "tscomboProfile").Items.Contains("Sprint"))
    End Sub

    <Fact>
    Public Sub OptionsAreKeptBySaveAndDroppedByDiscard()
        Dim k As frmMorseKeyer6K = Ready()
        Later(Sub() Click(k, "tsbtnOptions"))
        Dim Options As dlgOptions = Shown(Of dlgOptions)()
        OnUI(Sub()
                 ' The input port starts at "None" in these tests.
                 Assert.Equal("None", Options.cboInputPort.Text)
                 Options.txtMyCall.Text = "k2xyz"
                 Options.chkRepeat.Checked = True
                 Options.udRepeatDelay.Value = 3
                 Options.chkAlwaysOnTop.Checked = True
                 Options.chkAutoconnect.Checked = True
                 ' Save stores each option and applies always-on-top to the main window. The call
                 ' is stored upper-cased, as K2XYZ.
                 Options.btnSave.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() k.TopMost))
        Assert.Equal({"K2XYZ", "True", "3", "True", "True"}, {Saved("MyCall"), Saved("RepeatOn"), Saved("RepeatDelay"), Saved("AlwaysOnTop"), Saved("Autoconnect")})

        Later(Sub() Click(k, "tsbtnOptions"))
        Options = Shown(Of dlgOptions)()
        OnUI(Sub()
                 Assert.Equal("K2XYZ", Options.txtMyCall.Text)
                 Options.txtMyCall.Text = "N9ZZZ"
                 Options.chkAlwaysOnTop.Checked = False
                 ' Discard keeps every stored value. The main window is still on top, though the
                 ' box was unchecked before discarding.
                 Options.btnDiscard.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() Not Options.Visible AndAlso k.TopMost))
        Assert.Equal("K2XYZ", Saved("MyCall"))
        OnUI(Sub() Assert.Equal("K2XYZ", MyCall))
    End Sub

    <Fact>
    Public Sub CharactersArrivingOnTheInputPortAreSent()
        Dim k As frmMorseKeyer6K = Ready()
        Later(Sub() Click(k, "tsbtnOptions"))
        Dim Options As dlgOptions = Shown(Of dlgOptions)()
        ' The first port the machine has; under Mono /dev/ttyS0 is listed as COM0, which Mono opens
        ' in the working folder. A pseudo-terminal pair stands in for it: the program reads the port,
        ' the test writes to its other end. Its modem lines come from stubs/SerialPort (LD_PRELOAD,
        ' set by Tests.vbproj).
        Dim Port As String = Nothing
        ' Item 0 of the list is not a port, so item 1 is the first real one.
        OnUI(Sub() Port = CStr(Options.cboInputPort.Items(1)))
        ' socat makes its links relative to the working folder, the same folder in which Mono
        ' opens the port, so both must be Home.
        Directory.SetCurrentDirectory(Home)
        Dim Pair As Process = Process.Start("socat", "pty,link=" & Port & ",raw,echo=0 pty,link=" & Port & "in,raw,echo=0")
        Try
            ' Choosing the port before socat has made its links would fail to open it, so the test
            ' waits for the second link to exist.
            Assert.True(WaitFor(Function() File.Exists(Path.Combine(Home, Port & "in"))))
            OnUI(Sub()
                     Options.cboInputPort.SelectedItem = Port
                     Options.btnSave.PerformClick()
                 End Sub)
            Assert.True(WaitFor(Function() comInput.IsOpen))
            Assert.Equal(Port, Saved("InputPort"))
            ' The text arrives as if typed: it is upper-cased, the '#' is dropped and the spaces
            ' are not keyed.
            File.WriteAllText(Path.Combine(Home, Port & "in"), "cq de k1xyz#")
            Assert.Equal("CQDEK1XYZ", KeyedUntil("CQDEK1XYZ"))
        Finally
            OnUI(Sub()
                     ' The port is closed and InputPort is cleared so that later tests do not
                     ' start with a port that no longer exists. socat is then stopped.
                     comInput.Close()
                     InputPort = ""
                 End Sub)
            Pair.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub RadioStatusBoxShowsTheRadioAndAClickReconnects()
        Dim k As frmMorseKeyer6K = Ready()
        Dim Box As ToolStripTextBox = Field(Of ToolStripTextBox)(k, "tstxtRadio")
        ' The box turns green once the program's connection is up. It shows the radio's model and
        ' its nickname.
        Assert.True(WaitFor(Function() Box.BackColor = Color.LightGreen))
        OnUI(Sub()
                 Assert.Equal("FLEX-6600 -- N0CALL", Box.Text)
                 Assert.True(Box.Width > 100)
                 SSDR.CurrentRadio.Connected = False
                 ' The timer handler is called directly, so the colour follows the changed
                 ' connection state without waiting for a tick.
                 Fire(k, "tmrMain_Tick", Nothing, EventArgs.Empty)
                 Assert.Equal(Color.LightPink, Box.BackColor)
                 ' A click on the box raises Click on the text box it hosts.
                 Raise(Box.TextBox, "OnClick", EventArgs.Empty)
                 ' The click reconnects at once. The next tick then turns the box green again.
                 Assert.True(SSDR.CurrentRadio.Connected)
                 Fire(k, "tmrMain_Tick", Nothing, EventArgs.Empty)
                 Assert.Equal(Color.LightGreen, Box.BackColor)
             End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheckTellsOfANewerVersionAtTheSettingsAddressAndReportsAFailure()
        StartKeyer()
        Dim Address As String = Path.Combine(Home, "version.txt")
        ' The update address is pointed at a local file through a file URI, and the setting is
        ' cleared in Finally.
        Global.MorseKeyer6k.My.MySettings.Default("UpdateAddress") = New Uri(Address).AbsoluteUri
        Try
            Dim Msg As String = "", Result As Boolean
            File.WriteAllText(Address, "7.1")
            ' A newer version shows a modal box, so the check runs through Later. Result is read
            ' only after the box is answered.
            Later(Sub() Result = CheckForNewVersion(Msg))
            Dim Box As Form = Shown(Of Form)(Function(f) f.Text = "NEW VERSION")
            OnUI(Sub() Box.AcceptButton.PerformClick())
            Assert.True(WaitFor(Function() Result))
            Assert.Equal("Version 7.1 of MorseKeyer6k is out; this is version 6.0.", Msg)

            Msg = ""
            File.WriteAllText(Address, "6.0")
            ' The same version gives success with no message.
            OnUI(Sub() Result = CheckForNewVersion(Msg))
            Assert.True(Result)
            Assert.Equal("", Msg)

            File.Delete(Address)
            ' A missing file gives failure. The message names the address that was tried.
            OnUI(Sub() Result = CheckForNewVersion(Msg))
            Assert.False(Result)
            Assert.StartsWith("Error checking for a new version at '" & New Uri(Address).AbsoluteUri & "' -- ", Msg)
        Finally
            Global.MorseKeyer6k.My.MySettings.Default("UpdateAddress") = ""
        End Try
    End Sub

    <Fact>
    Public Sub CallAndNameFillTheButtonLabelsAndClearEmptiesThem()
        Dim k As frmMorseKeyer6K = Ready()
        AddProfile(k, "Answer", 25, "{CALL} {NAME}", "{CALL} DE {MYCALL}")
        OnUI(Sub()
                 Field(Of ToolStripComboBox)(k, "tscomboProfile").SelectedItem = "Answer"
                 Dim Key As New KeyPressEventArgs("k"c)
                 ' txt_KeyPress upper-cases the character in place through KeyChar, which is how
                 ' the call box gets capitals.
                 Fire(k, "txt_KeyPress", k.txtCall, Key)
                 Assert.Equal("K"c, Key.KeyChar)
                 k.txtCall.Text = "K1XYZ"
                 k.txtName.Text = "BOB"
                 ' The button label "{CALL} {NAME}" is rebuilt as soon as either box changes.
                 Assert.Equal("K1XYZ BOB", k.btnMessage01.Text)
                 Fire(k, "Clear_Click", k.lblClear, EventArgs.Empty)
                 Assert.Equal("", k.txtCall.Text & k.txtName.Text)
                 ' Clear empties both boxes, and the label keeps only the space that sat between
                 ' the two macros.
                 Assert.Equal(" ", k.btnMessage01.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub HelpOpensTheGuideAndAboutShowsTheProgram()
        Dim k As frmMorseKeyer6K = Ready()
        ' A stand-in for the desktop's viewer notes what it was asked to open.
        Dim Viewer As String = Path.Combine(Home, "bin")
        Directory.CreateDirectory(Viewer)
        ' The script writes its first argument to "opened". Putting its folder first on PATH makes
        ' it the xdg-open that gets run.
        File.WriteAllText(Path.Combine(Viewer, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & Path.Combine(Home, "opened") & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Viewer, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Viewer & ":" & Environment.GetEnvironmentVariable("PATH"))
        OnUI(Sub() Click(k, "tsbtnHelp"))
        Assert.True(WaitFor(Function() File.Exists(Path.Combine(Home, "opened"))))
        ' Help asks for the guide inside MyDataPath, and that file exists.
        Assert.True(WaitFor(Function() File.ReadAllText(Path.Combine(Home, "opened")).Trim = MyDataPath & "MorseKeyer6k.pdf"))
        Assert.True(File.Exists(MyDataPath & "MorseKeyer6k.pdf"))

        Later(Sub() Click(k, "tsbtnAbout"))
        Dim About As AboutDonate = Shown(Of AboutDonate)()
        OnUI(Sub()
                 Assert.Equal("About MorseKeyer6k", About.Text)
                 ' The About box holds exactly one Label, which carries the version.
                 Assert.Contains("Version 6.0", About.Controls.OfType(Of Label).Single.Text)
                 About.AcceptButton.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() Not About.Visible))
    End Sub

    <Fact>
    Public Sub ClosingSavesTheWindowPositionAndTheNextStartRestoresIt()
        Dim k As frmMorseKeyer6K = Ready()
        OnUI(Sub()
                 ' A port named COM9 is stored so that the next start meets a port it cannot open.
                 InputPort = "COM9"
                 k.Location = New Point(37, 29)
                 ' ExitInProgress is set around Close and reset at 460, so its value does not
                 ' carry into later tests.
                 ExitInProgress = True
                 k.Close()
             End Sub)
        ExitInProgress = False
        ' The position is stored in the form that Point.ToString gives.
        Assert.Equal("{X=37,Y=29}", Saved("MainWindowPosition"))
        ' The input port is gone by the next start: Yes resets the choice.
        Answer(Of Form)(Sub(f) f.AcceptButton.PerformClick(), Function(f) f.Text = "SERIAL PORT ERROR!")
        Dim Again As frmMorseKeyer6K = StartKeyer(True)
        OnUI(Sub() Assert.Equal(New Point(37, 29), Again.Location))
        Assert.Equal("", Saved("InputPort"))
        Ready()
    End Sub

    <Fact>
    Public Sub PortNamesPortInfoAndValidCharacters()
        ' A port name is COM followed by one or two digits, with any case. COM100, "None" and ""
        ' are all refused.
        Assert.True(IsValidPortName("com7") AndAlso IsValidPortName("COM12"))
        Assert.False(IsValidPortName("COM100") OrElse IsValidPortName("None") OrElse IsValidPortName(""))
        Dim Info As modMorseKeyer6K.strucCOMportInfo = COMportInfoFromString("4800,Even,7,OnePointFive")
        Assert.Equal({4800, 7}, {Info.Baud, Info.DataBits})
        Assert.Equal(IO.Ports.Parity.Even, Info.Parity)
        Assert.Equal("4800,Even,7,OnePointFive", COMportInfoToString(Info))
        ' An unknown parity or stop-bits name falls back to None, while baud and data bits are
        ' kept.
        Assert.Equal("9600,None,8,None", COMportInfoToString(COMportInfoFromString("9600,Bogus,8,Bogus")))
        ' Every printable ASCII character is run through IsValidChar, and only the accepted ones
        ' are joined, in code order.
        Assert.Equal(" !$&'()+,-./0123456789:;=?@ABCDEFGHIJKLMNOPQRSTUVWXYZ_abcdefghijklmnopqrstuvwxyz",
                     String.Concat(Enumerable.Range(32, 95).Select(Function(i) ChrW(i)).Where(Function(c) IsValidChar(c))))
        ' Prosigns are matched with any case. An unknown one gives the null character.
        Assert.Equal("+&=/($" & vbNullChar, String.Concat({"\ar", "\BK", "\BT", "\DN", "\KN", "\SK", "\XX"}.Select(Function(p) Prosign(p))))
    End Sub

End Class
