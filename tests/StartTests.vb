Imports System.IO

<Collection("Program")>
Public Class StartTests

    <Fact>
    Public Sub FirstStartCreatesSetupAndProfilesThatTheNextLoadReadsBack()
        StartKeyer()
        ' The path ends with a separator, so the file names below are simply appended to it with
        ' &.
        Assert.EndsWith(Path.DirectorySeparatorChar, MyDataPath)
        Assert.StartsWith(Home, MyDataPath)
        Assert.True(File.Exists(MyDataPath & "MorseKeyer6k.xml"))
        Assert.True(File.Exists(MyDataPath & "Profiles.xml"))
        Assert.True(File.Exists(MyDataPath & "MorseKeyer6k.pdf"))

        Dim ds As DataSet = Nothing
        Assert.True(LoadXMLdata(MyDataPath & "MorseKeyer6k.xml", ds))
        Dim Value As String = ""
        ' Value is filled in from the ParameterValue of the Setup row whose ParameterName is
        ' MyCall, so it changes from "" to the saved call.
        Assert.True(GetDataSetValue(ds, "Setup", "ParameterName", "MyCall", "ParameterValue", Value, Nothing, ""))
        Assert.Equal("W1ABC", Value)
        Assert.True(GetDataSetValue(ds, "Setup", "ParameterName", "InputPortInfo", "ParameterValue", Value, Nothing, ""))
        Assert.Equal("9600,None,8,One", Value)

        Dim Names As String() = Nothing
        ' The same DataSet variable is reused, and the first start must leave exactly one profile,
        ' "Default".
        Assert.True(LoadProfiles(MyDataPath & "Profiles.xml", ds, Names))
        Assert.Equal({"Default"}, Names)
        Dim Profile As New modMorseKeyer6K.strucProfile
        OnUI(Sub() Assert.True(GetProfile("Default", Profile)))
        Assert.Equal("{MYCALL}", Profile.Messages(0).Message)
        Assert.Equal(20, Profile.Speed)
    End Sub

    <Fact>
    Public Sub SetupParameterMissingFromAnOlderFileTakesItsDefaultAndSavedOnesSurviveAReload()
        StartKeyer()
        OnUI(Sub()
                 ' Removing the RepeatDelay row mimics an older setup file that lacks it, yet the
                 ' property must still read its default of 1.
                 Dim Row As DataRow = dsSetup.Tables("Setup").Select("ParameterName = 'RepeatDelay'")(0)
                 dsSetup.Tables("Setup").Rows.Remove(Row)
                 Assert.Equal(1, RepeatDelay)

                 RepeatDelay = 7
                 MainWindowPosition = New Point(120, 45)
                 ' After these values are set, reloading the setup file must still yield 7 and
                 ' (120, 45).
                 Assert.True(LoadXMLdata(SetupFileName, dsSetup))
                 Assert.Equal(7, RepeatDelay)
                 Assert.Equal(New Point(120, 45), MainWindowPosition)
                 ' The reload keeps ParameterValue typed as String, so numbers and points are held
                 ' as text.
                 Assert.Equal(GetType(String), dsSetup.Tables("Setup").Columns("ParameterValue").DataType)
             End Sub)
    End Sub

End Class
