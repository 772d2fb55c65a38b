Imports System.Globalization
Imports System.IO

''' <summary>
''' What every part of the program shares: its information, its data folder, window placement,
''' the error log and the way out.
''' </summary>
Module modCommon

    Friend MyName As String = ""
    Friend MyVersion As String = ""
    Friend MyReleaseDate As String = ""
    Friend MyCopyright As String = ""
    Friend MyCompany As String = ""
    Friend MyAuthor As String = ""
    Friend MyWeb As String = ""
    Friend MyDescription As String = ""
    ''' <summary>The program's data folder, ending in the path separator.</summary>
    Friend MyDataPath As String = ""

    Friend ExitInProgress As Boolean = False

    Friend ReadOnly MediumYellow As Color = Color.FromArgb(255, 255, 128)

    Friend Sub SetInvariantCulture()
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Threading.Thread.CurrentThread.CurrentUICulture = CultureInfo.InvariantCulture
    End Sub

    ''' <summary>
    ''' Reads the program's information from its assembly. VersionParts is how many parts of the
    ''' version MyVersion shows; WebAddress is the program's web page, if it has one. The user guide
    ''' that ships beside the program is copied into the data folder when it is not there yet.
    ''' </summary>
    Friend Sub InitializeProgramInfo(VersionParts As Integer, WebAddress As String)
        Dim Program As Reflection.Assembly = GetType(modCommon).Assembly
        Dim Info As New ApplicationServices.AssemblyInfo(Program)

        MyName = Info.ProductName
        MyVersion = Info.Version.ToString(VersionParts)
        MyReleaseDate = File.GetLastWriteTime(Program.Location).ToString("yyyy-MM-dd")
        MyCopyright = Info.Copyright
        MyCompany = Info.CompanyName
        MyAuthor = Info.CompanyName
        MyWeb = WebAddress
        MyDescription = Info.Description
        MyDataPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), MyCompany, MyName) & Path.DirectorySeparatorChar

        Dim Guide As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, MyName & ".pdf")
        If File.Exists(Guide) AndAlso Not File.Exists(MyDataPath & MyName & ".pdf") Then
            Directory.CreateDirectory(MyDataPath)
            File.Copy(Guide, MyDataPath & MyName & ".pdf")
        End If
    End Sub

    ''' <summary>True when some part of the window lies on one of the screens.</summary>
    Friend Function WindowIsOnScreen(frm As Form) As Boolean
        For Each scr As Screen In Screen.AllScreens
            If scr.WorkingArea.IntersectsWith(frm.Bounds) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Moves the window into the working area of the screen nearest to it.</summary>
    Friend Sub WindowOnScreen(frm As Form)
        Dim Area As Rectangle = Screen.FromRectangle(frm.Bounds).WorkingArea
        frm.Location = New Point(Math.Max(Area.Left, Math.Min(frm.Left, Area.Right - frm.Width)),
                                 Math.Max(Area.Top, Math.Min(frm.Top, Area.Bottom - frm.Height)))
    End Sub

    ''' <summary>Ends the program, after asking the user first when AskFirst is set.</summary>
    Friend Sub ExitProgram(AskFirst As Boolean)
        If AskFirst AndAlso MsgBox("Exit " & MyName & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "EXIT") <> MsgBoxResult.Yes Then Exit Sub
        ExitInProgress = True
        End
    End Sub

    ''' <summary>Writes the exception to the program's log file, appending or starting it anew.</summary>
    Friend Sub LogException(ex As Exception, Append As Boolean)
        Try
            Directory.CreateDirectory(MyDataPath)
            Using Log As New StreamWriter(MyDataPath & MyName & ".log", Append)
                Log.WriteLine(Now.ToString("yyyy-MM-dd HH:mm:ss") & "  " & ex.ToString)
            End Using
        Catch
            ' Nowhere left to report it.
        End Try
    End Sub

End Module
