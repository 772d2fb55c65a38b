' Options dialog that copies shared module settings into its controls on load, writes them back to
' those settings on Save, and reloads the last saved setup file on Discard. Both buttons end by
' calling Close, so FormClosing runs after either one, and also when the window is closed
' directly. Each time, it stores the window position and writes dsSetup to the setup file.
Imports VB = Microsoft.VisualBasic
Imports MorseKeyer6k.modCommon
Imports MorseKeyer6k.modData
Imports MorseKeyer6k.modMorseKeyer6K

Public Class dlgOptions
    Private Sub dlgOptions_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim ErrMsg As String = ""

        '*** SAVE WINDOW POSITION **
        OptionsWindowPosition = Me.Location

        '*** SAVE SETUP DATA ***
        If Not SaveXMLdata(SetupFileName, dsSetup, ErrMsg) Then _
            MsgBox("Error saving setup data!" & vbCrLf & vbCrLf &
                   "ERROR:  " & ErrMsg, MsgBoxStyle.Critical, "SETUP DATA ERROR!")

    End Sub

    Private Sub dlgOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        '**************************************
        '*** OPTIONS DIALOG LOAD SUBROUTINE ***
        '**************************************

        '*** INITIALIZE CONTROL VALUES ***

        Me.Location = OptionsWindowPosition
        Me.WindowState = FormWindowState.Normal
        ' The stored position is restored first, then moved back onto the screen if it would leave
        ' the dialog out of view.
        If Not WindowIsOnScreen(Me) Then WindowOnScreen(Me)
        Call cboInputPort.Items.Clear()
        Call cboInputPort.Items.Add("None")
        ' Port names such as "COM3" are reduced to their numbers and sorted as integers, so COM10
        ' comes after COM9 rather than after COM1. With no ports, the array is empty and only
        ' "None" is listed.
        Dim iNumPorts As Integer = My.Computer.Ports.SerialPortNames.Count
        Dim iPortNum(iNumPorts - 1) As Integer
        Dim i As Integer = 0
        For Each sPortName As String In My.Computer.Ports.SerialPortNames
            iPortNum(i) = Val(Replace(sPortName, "COM", ""))
            i += 1
        Next

        System.Array.Sort(iPortNum)
        For j = 0 To iNumPorts - 1
            Call cboInputPort.Items.Add("COM" & iPortNum(j))
        Next

        ' An empty InputPort is shown as "None". Save copies the combo text back unchanged, so
        ' picking "None" stores the text "None", not an empty string.
        If InputPort = "" Then
            cboInputPort.Text = "None"
        Else
            cboInputPort.Text = InputPort
        End If
        txtMyCall.Text = modMorseKeyer6K.MyCall
        udRepeatDelay.Value = RepeatDelay
        chkAlwaysOnTop.Checked = AlwaysOnTop
        chkAutoconnect.Checked = Autoconnect
        chkRepeat.Checked = RepeatOn

    End Sub

    Private Sub btnDiscard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDiscard.Click
        'close the window without saving.
        Try
            '*** RE-LOAD THE LAST SAVED SETUP DATA ***
            Dim ErrMsg As String = ""
            ' On Discard, dsSetup is reloaded from disk. The FormClosing handler then writes it
            ' back, so the file ends up holding the reloaded data.
            If Not LoadXMLdata(SetupFileName, dsSetup, Nothing, ErrMsg) _
            Then Throw New ApplicationException(ErrMsg)
        Catch excep As Exception
            '*** ERROR LOADING SETUP DATA ***
            MsgBox("Error loading setup data!" & vbCrLf & vbCrLf &
                       "ERROR:  " & excep.Message, MsgBoxStyle.Exclamation, "ERROR SAVING SETUP DATA!")
        End Try

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSave.Click
        '*** SAVE EDIT FORM DATA ***

        Try
            '*** SET GLOBAL VALUES ***
            MyCall = txtMyCall.Text
            RepeatDelay = udRepeatDelay.Value
            AlwaysOnTop = chkAlwaysOnTop.Checked
            Autoconnect = chkAutoconnect.Checked
            RepeatOn = chkRepeat.Checked

            ' OK is set before the port fields are stored. If any step throws, the Catch changes
            ' the result to Abort.
            DialogResult = Windows.Forms.DialogResult.OK

            '** INPUT PORT **
            InputPort = cboInputPort.Text
            Dim InPortInfo As strucCOMportInfo
            ' The port info is rebuilt with 9600 on every save, whichever port was picked.
            InPortInfo.Initialize(9600)
            InputPortInfo = InPortInfo

        Catch excep As Exception
            '*** ERROR SAVING SETUP DATA ***
            MsgBox("Error saving setup data!" & vbCrLf & vbCrLf &
                       "ERROR:  " & excep.Message, MsgBoxStyle.Exclamation, "ERROR SAVING SETUP DATA!")
            DialogResult = Windows.Forms.DialogResult.Abort
        End Try

        Me.Close()

    End Sub
    ''' <summary>
    ''' Each typed character is turned to upper case before the box receives it.
    ''' </summary>
    Private Sub txtMyCall_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMyCall.KeyPress
        'force the Mycall field to by UPPER CASE.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

End Class
