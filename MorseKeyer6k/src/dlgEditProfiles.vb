''' <summary>
''' Lets the user choose, create, edit, save and delete keyer profiles, each with a speed and
''' message buttons that carry a label and a text. The profile combo box drives the state: its
''' SelectedIndexChanged handler loads or resets CurrentEditProfile, and DisplayCurrentProfile and
''' DisplayCurrentMessage copy that profile and the chosen message into the controls. The text boxes
''' write every edit straight back into CurrentEditProfile.Messages at CurrentMessage.ButtonNr, so
''' CurrentMessage must point at a valid slot before any text is shown. Saving and deleting go
''' through shared profile routines, reload the profile list from file and rebuild the combo box.
''' </summary>
Public Class dlgEditProfiles
    Private CurrentEditProfile As strucProfile
    Private CurrentMessage As strucMessage

    Private Sub dlgEditProfiles_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim xmlErrorString As String = ""

        ' Stored so that the next Load can put the dialog back where it was.
        EditProfilesWindowPosition = Me.Location

        ' A failed save only shows the error; the dialog still closes.
        If SaveXMLdata(SetupFileName, dsSetup, xmlErrorString) = False Then MsgBox("Error saving setup data!" & vbCrLf & vbCrLf & "ERROR:  " & xmlErrorString, MsgBoxStyle.Exclamation, "ERROR SAVING SETUP DATA!")
    End Sub
    Private Sub dlgEditProfiles_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Location = EditProfilesWindowPosition
        Me.WindowState = FormWindowState.Normal
        ' A restored position can lie outside every screen, so the window is moved back into view.
        If Not WindowIsOnScreen(Me) Then Call WindowOnScreen(Me)

        CurrentEditProfile.Initialize()
        ' Rebuilding the list also hides the message editor until a profile is chosen.
        LoadProfileList()
    End Sub
    Private Sub btnDeleteProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteProfile.Click
        Try
            Dim errString As String = ""

            ' The "<Add New Profile>" entry is a placeholder, not a stored profile, so it is never
            ' passed to DeleteProfile.
            If cboSelectProfile.Text.Length > 0 And cboSelectProfile.Text <> "<Add New Profile>" Then
                If MsgBox("Are you certain that you want to delete the profile named """ & cboSelectProfile.Text & """?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, "CONFIRM PROFILE DELETE") = MsgBoxResult.Yes Then
                    If Not DeleteProfile(cboSelectProfile.Text, errString) Then _
                        Throw New ApplicationException("Error deleting profile named '" & cboSelectProfile.Text & "' -- " & errString)
                    ' The list is reloaded from the file so that ProfileList and the combo box no
                    ' longer show the deleted name.
                    If Not LoadProfiles(strProfilesFile, dsProfiles, ProfileList, errString) Then Throw New ApplicationException(errString)
                    LoadProfileList()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "FILE DELETE ERROR!")
        End Try
    End Sub
    Private Sub btnDiscardChanges_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDiscardChanges.Click
        Dim errString As String = ""

        If cboSelectProfile.SelectedIndex > -1 Then
            If Not GetProfile(cboSelectProfile.Text, CurrentEditProfile, errString) Then
                MsgBox(cboSelectProfile.Text & " -- Error getting profile data from database!" & vbCrLf & vbCrLf & "ERROR:  " & errString, MsgBoxStyle.Exclamation, "ERROR GETTING PROFILE!")
            End If
            ' Setting the index to -1 raises SelectedIndexChanged, whose -1 case blanks the editor
            ' and hides the message controls; the Initialize below then clears whatever GetProfile
            ' read, so the editor ends up empty either way.
            cboSelectProfile.SelectedIndex = -1
        End If
        CurrentEditProfile.Initialize()
        Call DisplayCurrentProfile()
    End Sub
    Private Sub btnExitProfileEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExitProfileEditor.Click
        ' Close, not Hide: FormClosing then saves the window position and setup data, and (under
        ' Mono) a hidden modal dialog leaves the main window disabled.
        Me.Close()
    End Sub
    Private Sub btnMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMessage12.Click, btnMessage11.Click, btnMessage10.Click, btnMessage09.Click, btnMessage08.Click, btnMessage07.Click, btnMessage06.Click, btnMessage05.Click, btnMessage04.Click, btnMessage03.Click, btnMessage02.Click, btnMessage01.Click
        Dim buttonName As String = sender.name
        Dim buttonNumber As String = Replace(buttonName, "btnMessage", "")
        ' The control name carries a one-based number, e.g. "btnMessage07" gives "07", Val gives
        ' 7, and the slot is 6.
        Dim num As Byte = CByte(Val(buttonNumber) - 1)

        CurrentMessage = CurrentEditProfile.Messages(num)
        Call DisplayCurrentMessage()
        txtButtonLabel.Focus()
    End Sub
    Private Sub btnSaveProfile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSaveProfile.Click
        Try
            Dim errString As String = ""

            If chkDefaultSpeed.Checked Then
                CurrentEditProfile.Speed = udSpeed.Value
            Else
                ' -1 stands for "no default speed"; DisplayCurrentProfile treats any speed below 5
                ' as unchecked.
                CurrentEditProfile.Speed = -1
            End If
            If Not SaveProfile(CurrentEditProfile, dsProfiles, errString) Then Throw New ApplicationException(errString)
            If Not LoadProfiles(strProfilesFile, dsProfiles, ProfileList, errString) Then Throw New ApplicationException(errString)
        Catch ex As Exception
            MsgBox("Error saving profile!" & vbCrLf & vbCrLf & "ERROR:  " & ex.Message, MsgBoxStyle.Exclamation, "ERROR SAVING PROFILE!")
            ' The profile stays in the editor, so that its changes are not lost.
            Exit Sub
        End Try

        ' Once saved, the editor goes back to the empty state with a fresh list.
        LoadProfileList()
        cboSelectProfile.SelectedIndex = -1
        CurrentEditProfile.Initialize()
        Call DisplayCurrentProfile()
    End Sub
    Private Sub cboSelectProfile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboSelectProfile.KeyPress
        ' Every typed key is swallowed, so the Text that is passed to GetProfile and DeleteProfile
        ' can only come from a list item.
        e.Handled = True
    End Sub
    Private Sub cboSelectProfile_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectProfile.SelectedIndexChanged
        Try
            Dim errString As String = ""
            Select Case cboSelectProfile.SelectedIndex
                ' Nothing is selected: a blank profile is shown and message editing is hidden.
                Case -1
                    CurrentEditProfile.Initialize()
                    CurrentEditProfile.Name = ""
                    CurrentEditProfile.Speed = 20
                    ' CurrentMessage must refer to slot 0 before display, because the TextChanged
                    ' handlers write into the slot that it names.
                    CurrentMessage = CurrentEditProfile.Messages(0)
                    Call DisplayCurrentProfile()
                    Call DisplayCurrentMessage()
                    EnableMessages = False

                ' Index 0 is the placeholder: a new profile named "<untitled>" at speed 20 is
                ' started with editing enabled.
                Case 0
                    CurrentEditProfile.Initialize()
                    CurrentEditProfile.Name = "<untitled>"
                    CurrentEditProfile.Speed = 20
                    CurrentMessage = CurrentEditProfile.Messages(0)
                    Call DisplayCurrentProfile()
                    Call DisplayCurrentMessage()
                    EnableMessages = True

                Case Else
                    ' If this fails, the error is shown and the editor displays whatever
                    ' GetProfile left in CurrentEditProfile.
                    If Not GetProfile(cboSelectProfile.Text, CurrentEditProfile, errString) Then
                        MsgBox(cboSelectProfile.Text & " -- Error getting profile data from database!" & vbCrLf & vbCrLf & "ERROR:  " & errString, MsgBoxStyle.Exclamation, "ERROR GETTING PROFILE!")
                    End If
                    CurrentMessage = CurrentEditProfile.Messages(0)
                    Call DisplayCurrentProfile()
                    Call DisplayCurrentMessage()
                    EnableMessages = True
            End Select
            Call DisplayCurrentProfile()
            Call DisplayCurrentMessage()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "ERRPR!")
        End Try
    End Sub
    Private Sub chkDefaultSpeed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefaultSpeed.CheckedChanged
        udSpeed.Enabled = chkDefaultSpeed.Checked
    End Sub
    Private Sub grpMessages_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpMessages.VisibleChanged
        ' Exit stays disabled while a profile is open; saving or discarding hides the group and
        ' turns Exit back on.
        btnExitProfileEditor.Enabled = Not grpMessages.Visible
    End Sub
    Private Sub rtbMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbMessage.KeyPress
        ' Typed letters become capitals; text that arrives without a key press is not changed
        ' here.
        e.KeyChar = UCase(e.KeyChar)
    End Sub
    Private Sub rtbMessage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbMessage.TextChanged
        ' Assigning rtbMessage.Text in DisplayCurrentMessage also lands here, writing the same
        ' value back into the profile.
        CurrentEditProfile.Messages(CurrentMessage.ButtonNr).Message = rtbMessage.Text
        Call HighlightProsigns(rtbMessage)
    End Sub
    Private Sub txtButtonLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtButtonLabel.TextChanged
        CurrentEditProfile.Messages(CurrentMessage.ButtonNr).ButtonLabel = txtButtonLabel.Text
    End Sub
    Private Sub txtProfileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProfileName.TextChanged
        CurrentEditProfile.Name = txtProfileName.Text
    End Sub
    ''' <summary>
    ''' Hides or disables the name field, the message group, every message button and both message
    ''' editors together.
    ''' </summary>
    Private WriteOnly Property EnableMessages() As Boolean
        Set(ByVal value As Boolean)
            grpMessages.Visible = value
            lblProfileName.Visible = value
            txtProfileName.Visible = value

            btnMessage01.Enabled = value
            btnMessage02.Enabled = value
            btnMessage03.Enabled = value
            btnMessage04.Enabled = value
            btnMessage05.Enabled = value
            btnMessage06.Enabled = value
            btnMessage07.Enabled = value
            btnMessage08.Enabled = value
            btnMessage09.Enabled = value
            btnMessage10.Enabled = value
            btnMessage11.Enabled = value
            btnMessage12.Enabled = value
            txtButtonLabel.Enabled = value
            rtbMessage.Enabled = value
        End Set
    End Property
    Private Sub DisplayCurrentMessage()
        Dim buttonName As String = ""
        Dim num As Byte = 0

        ' The button whose one-based number matches ButtonNr is marked light blue and all others
        ' are reset.
        For Each buttonControl As Button In pnlButtons.Controls
            buttonName = Replace(buttonControl.Name, "btnMessage", "")
            num = CByte(Val(buttonName) - 1)
            If CurrentMessage.ButtonNr = num Then
                buttonControl.BackColor = Color.LightBlue
            Else
                buttonControl.BackColor = Color.WhiteSmoke
            End If
        Next
        ' The message is read again from the profile so that it holds the edits stored by the
        ' TextChanged handlers.
        CurrentMessage = CurrentEditProfile.Messages(CurrentMessage.ButtonNr)
        txtButtonLabel.Text = CurrentMessage.ButtonLabel
        rtbMessage.Text = CurrentMessage.Message
    End Sub
    Private Sub DisplayCurrentProfile()
        txtProfileName.Text = CurrentEditProfile.Name
        ' A speed of 5 or more counts as a default speed: 20 checks the box and shows 20, while -1
        ' unchecks it and leaves the up-down control at its previous value.
        chkDefaultSpeed.Checked = (CurrentEditProfile.Speed >= 5)
        udSpeed.Enabled = (CurrentEditProfile.Speed >= 5)
        If CurrentEditProfile.Speed >= 5 Then udSpeed.Value = CurrentEditProfile.Speed

        DisplayCurrentMessage()
    End Sub
    Private Sub LoadProfileList()
        Dim arrayIndex As Integer

        cboSelectProfile.Items.Clear()
        ' The placeholder always sits at index 0, so ProfileList(i) lands at combo index i+1;
        ' SelectedIndexChanged depends on this layout.
        cboSelectProfile.Items.Add("<Add New Profile>")
        ' With no profiles loaded, only the placeholder is offered.
        If Not IsNothing(ProfileList) Then
            For arrayIndex = 0 To UBound(ProfileList)
                cboSelectProfile.Items.Add(ProfileList(arrayIndex))
            Next
        End If
        EnableMessages = False
    End Sub
End Class
