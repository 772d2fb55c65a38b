Imports System.IO

''' <summary>
''' The About box with the program's information. With ReminderOnly it shows only when a reminder
''' is due, that is at the first start of a version, remembered in the data folder; Modeless shows
''' it without waiting for the user to close it.
''' </summary>
Public Class AboutDonate
    Inherits Form

    Public Sub New(strName As String, strDataPath As String, imgLogo As Image, strVersion As String,
                   strReleaseDate As String, strCopyright As String, strCompany As String,
                   strAuthor As String, strWeb As String, ReminderOnly As Boolean, Modeless As Boolean)

        If ReminderOnly Then
            Dim Reminder As String = strDataPath & "AboutDonate.txt"
            If File.Exists(Reminder) AndAlso File.ReadAllText(Reminder) = strVersion Then Exit Sub
            Directory.CreateDirectory(strDataPath)
            File.WriteAllText(Reminder, strVersion)
        End If

        Text = "About " & strName
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(420, 230)

        Controls.Add(New PictureBox With {.Image = imgLogo, .Location = New Point(12, 12), .Size = New Size(100, 100), .SizeMode = PictureBoxSizeMode.Zoom})
        Controls.Add(New Label With {.Location = New Point(124, 12), .Size = New Size(284, 170),
                                     .Text = strName & vbCrLf & "Version " & strVersion & " (" & strReleaseDate & ")" & vbCrLf & vbCrLf &
                                             strCopyright & vbCrLf & strCompany & vbCrLf & strAuthor & vbCrLf & strWeb})
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(324, 192), .DialogResult = DialogResult.OK}
        Controls.Add(btnOK)
        AcceptButton = btnOK

        If Modeless Then
            AddHandler btnOK.Click, Sub() Close()
            Show()
        Else
            ShowDialog()
        End If
    End Sub

End Class
