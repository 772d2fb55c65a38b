''' <summary>
''' The splash screen shown at start-up, without waiting: it closes when the caller closes it or
''' after the given number of seconds.
''' </summary>
Public Class SplashScreen
    Inherits Form

    Private WithEvents tmrClose As New Timer

    Public Sub New(strName As String, strVersion As String, strDescription As String, strCopyright As String,
                   intSeconds As Integer, boolTopMost As Boolean, boolShowInTaskbar As Boolean)
        FormBorderStyle = FormBorderStyle.FixedSingle
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 150)
        TopMost = boolTopMost
        ShowInTaskbar = boolShowInTaskbar
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
                                     .Font = New Font("Arial", 11.25!),
                                     .Text = strName & vbCrLf & strVersion & vbCrLf & vbCrLf & strDescription & vbCrLf & strCopyright})
        tmrClose.Interval = intSeconds * 1000
        tmrClose.Enabled = True
        Show()
        Refresh()
    End Sub

    Private Sub tmrClose_Tick(sender As Object, e As EventArgs) Handles tmrClose.Tick
        tmrClose.Enabled = False
        Close()
    End Sub

End Class
