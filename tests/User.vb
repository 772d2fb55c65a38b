Imports System.Reflection

''' <summary>
''' Does to the main window what a user does: the window's own handlers run with the event a key,
''' a click or a toolbar item raises. Call these on the UI thread (Harness.OnUI or Harness.Later).
''' </summary>
Friend Module User

    ''' <summary>Runs the window's private member with the given arguments, and returns them (ByRef ones changed).</summary>
    Friend Function Fire(k As frmMorseKeyer6K, member As String, ParamArray args As Object()) As Object()
        Try
            GetType(frmMorseKeyer6K).GetMethod(member, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(k, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
        Return args
    End Function

    ''' <summary>Raises the event on the control as a user's mouse does, through its protected On... method.</summary>
    Friend Sub Raise(c As Control, method As String, e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Friend Function Field(Of T)(k As frmMorseKeyer6K, name As String) As T
        Return CType(GetType(frmMorseKeyer6K).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(k), T)
    End Function

    ''' <summary>Types the text into the text box, one key at a time.</summary>
    Friend Sub TypeText(k As frmMorseKeyer6K, text As String)
        For Each c As Char In text
            Fire(k, "rtbBuffer_KeyPress", k.rtbBuffer, New KeyPressEventArgs(c))
        Next
    End Sub

    ''' <summary>Presses the key (with its modifiers): the window sees it first, then the text box unless the window handled it.</summary>
    Friend Sub Press(k As frmMorseKeyer6K, key As Keys)
        Dim e As New KeyEventArgs(key)
        Fire(k, "frmMorseKeyer_KeyDown", k, e)
        If Not e.Handled Then Fire(k, "rtbBuffer_KeyDown", k.rtbBuffer, e)
    End Sub

    ''' <summary>Clicks the toolbar item with the given name.</summary>
    Friend Sub Click(k As frmMorseKeyer6K, item As String)
        Fire(k, "tsMain_ItemClicked", k.tsMain, New ToolStripItemClickedEventArgs(k.tsMain.Items(item)))
    End Sub

    ''' <summary>Releases the mouse button over the message button, the pointer being on the window.</summary>
    Friend Sub ClickMessage(k As frmMorseKeyer6K, btn As Button, mouse As MouseButtons)
        Cursor.Position = New Point(k.Left + k.Width \ 2, k.Top + k.Height \ 2)
        Fire(k, "btnMessage_MouseUp", btn, New MouseEventArgs(mouse, 1, 5, 5, 0))
    End Sub

    ''' <summary>The main window, started, idle, with the Default profile at 60 wpm and the setup as a first start leaves it.</summary>
    Friend Function Ready() As frmMorseKeyer6K
        Dim k As frmMorseKeyer6K = StartKeyer()
        OnUI(Sub()
                 Fire(k, "StopSending")
                 SendImmediately = False
                 RepeatOn = False
                 Autoconnect = False
                 AlwaysOnTop = False
                 k.TopMost = False
                 MyCall = "W1ABC"
                 k.txtCall.Text = ""
                 k.txtName.Text = ""
                 ' Chosen anew, so that the window takes it even where a test left the same item shown.
                 Field(Of ToolStripComboBox)(k, "tscomboProfile").SelectedIndex = -1
                 Field(Of ToolStripComboBox)(k, "tscomboProfile").SelectedItem = "Default"
                 Field(Of ToolStripNumericUpDown)(k, "tsudCWspeed").Value = 60
             End Sub)
        Quiet()
        Return k
    End Function

    ''' <summary>A value as the setup file on disk holds it.</summary>
    Friend Function Saved(parameter As String) As String
        Dim ds As DataSet = Nothing
        Dim value As String = ""
        Assert.True(LoadXMLdata(SetupFileName, ds))
        Assert.True(GetDataSetValue(ds, "Setup", "ParameterName", parameter, "ParameterValue", value, Nothing, ""))
        Return value
    End Function

End Module
