''' <summary>
''' Lets the user enter their call sign at startup. Save copies it into MyCall and sets OK, which
''' ends a dialog shown with ShowDialog. Exit first reloads the setup file, which discards in-memory
''' changes, and then closes with Cancel.
''' </summary>
Public Class dlgStartup
    Private Sub dlgStartup_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtMyCall.Text = MyCall
    End Sub

    Private Sub btnExit_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnExit.Click
        'User clicks Exit Program
        'Make sure no stale setup data first
        Try
            Dim strError As String = ""
            ' A failed load is turned into an exception so that the catch block reports it and the
            ' dialog still closes with Cancel.
            If Not LoadXMLdata(SetupFileName, dsSetup, Nothing, strError) Then Throw New ApplicationException(strError)
        Catch ex As Exception
            MsgBox("Error loading setup data!" & vbCrLf _
                   & vbCrLf _
                   & "ERROR:  " & ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "ERROR SAVING SETUP DATA!")
        End Try

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSave_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnSave.Click
        'User clicks Save Changes
        MyCall = txtMyCall.Text
        ' There is no Close here, because setting DialogResult alone ends a form shown with
        ' ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub txtMyCall_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMyCall.KeyPress
        ' Upper-cases each typed character before it reaches the text box.
        e.KeyChar = UCase(e.KeyChar)
    End Sub
End Class
