''' <summary>
''' Looks for a newer version of the program at the address in the program's settings
''' (UpdateAddress in app.config): a text file that holds the newest version number.
''' </summary>
Module modCheckVersion

    ''' <summary>
    ''' Tells the user when a newer version is out. With no address set it checks nothing. A
    ''' failure returns False with the reason in MsgText.
    ''' </summary>
    Friend Function CheckForNewVersion(ByRef MsgText As String) As Boolean
        Dim Address As String = My.Settings.UpdateAddress
        If String.IsNullOrEmpty(Address) Then Return True

        Try
            Dim Newest As Version
            Using Client As New Net.WebClient
                Newest = New Version(Client.DownloadString(Address).Trim)
            End Using
            If Newest > New Version(MyVersion) Then
                MsgText = "Version " & Newest.ToString & " of " & MyName & " is out; this is version " & MyVersion & "."
                MsgBox(MsgText, MsgBoxStyle.Information, "NEW VERSION")
            End If
            Return True
        Catch ex As Exception
            MsgText = "Error checking for a new version at '" & Address & "' -- " & ex.Message
            Return False
        End Try
    End Function

End Module
