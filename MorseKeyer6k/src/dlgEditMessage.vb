''' <summary>
''' Edits one message's button label and text in a dialog that the user can drag by pressing the
''' left mouse button on the form or on either of its two labels. The three mouse handlers share the
''' drag flag and start point: MouseDown sets them, MouseMove moves the window and MouseUp clears
''' them. The window position is restored on load and stored on close, and the setup data is written
''' on every close. MessageLabel and MessageText read and write the text boxes directly, so their
''' values are whatever the controls hold when they are read.
''' </summary>
Public Class dlgEditMessage
    Private m_Dragging As Boolean
    Private m_DragStart As Point

    Private Sub dlgEditMessage_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Save the window location
        EditMessageWindowPosition = Me.Location

        'Save any changes
        Dim strError As String = ""
        ' This runs on every close, whether through Save, Cancel or the window's own close button;
        ' any failure text ends up in strError, which is not checked here.
        Call SaveXMLdata(SetupFileName, dsSetup, strError)
    End Sub

    Private Sub dlgEditMessage_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Location = EditMessageWindowPosition
        Me.WindowState = FormWindowState.Normal
        ' The restored position may lie outside every screen, so WindowOnScreen moves the window
        ' back into view.
        If Not WindowIsOnScreen(Me) Then WindowOnScreen(Me)
    End Sub

    Private Sub dlgEditMessage_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, _
                lblButton.MouseDown, lblMessage.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Capture keeps mouse events coming to the form even if a fast drag carries the
            ' pointer off it.
            Me.Capture = True
            ' The moves that follow come to the form, so the start is taken in its coordinates too.
            m_DragStart = Me.PointToClient(sender.PointToScreen(e.Location))
            m_Dragging = True
        End If
    End Sub

    Private Sub dlgEditMessage_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, _
                lblButton.MouseMove, lblMessage.MouseMove
        If m_Dragging Then
            ' The form moves with the pointer, so each offset is the step since the last move:
            ' start (10,5), move to (15,8), window shifts by (5,3).
            Me.Location += New Size((e.Location.X - m_DragStart.X), (e.Location.Y - m_DragStart.Y))
        End If
    End Sub

    Private Sub dlgEditMessage_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, _
                lblButton.MouseUp, lblMessage.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Capture = False
            m_Dragging = False
        End If
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub rtbMessage_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles rtbMessage.KeyPress
        ' Typed letters are upper-cased before they are inserted, but pasted text does not pass
        ' through KeyPress.
        e.KeyChar = UCase(e.KeyChar)
    End Sub

    Private Sub rtbMessage_TextChanged(sender As Object, e As EventArgs) Handles rtbMessage.TextChanged
        ' This re-highlights on every change, including when MessageText is set in code.
        HighlightProsigns(Me.rtbMessage)
    End Sub

    Friend Property MessageLabel() As String
        Get
            Return Me.txtButton.Text
        End Get
        Set(value As String)
            Me.txtButton.Text = value
        End Set
    End Property

    Friend Property MessageText() As String
        Get
            Return Me.rtbMessage.Text
        End Get
        Set(value As String)
            Me.rtbMessage.Text = value
        End Set
    End Property
End Class
