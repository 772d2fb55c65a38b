Option Explicit On

Imports System.IO
Imports System.IO.Ports

Module modMorseKeyer6K

    Friend comInput As New SerialPort

    Friend Structure strucCOMportInfo
        Dim Baud As Integer
        Dim Parity As Parity
        Dim DataBits As Integer
        Dim StopBits As StopBits

        Friend Sub Initialize(ByVal DefaultBaud As Integer)
            Baud = DefaultBaud
            Parity = IO.Ports.Parity.None
            DataBits = 8
            StopBits = IO.Ports.StopBits.Two
        End Sub
    End Structure
    Friend SSDR As SSDRlib
    Friend Const NO_MESSAGE As Short = -1S
    Friend Const NR_BUTTONS As Short = 12S

    Friend Structure strucProfile
        Dim Name As String
        Dim Speed As Integer
        Dim Messages() As strucMessage

        Friend Sub Initialize()
            Name = ""
            ' 20 matches the DefaultValue of the DefaultSpeed column.
            Speed = 20
            ' Twelve slots, one per function key. Each ButtonNr equals its index, and SaveProfile
            ' writes it back unchanged.
            ReDim Messages(NR_BUTTONS - 1)
            For ii As Byte = 0 To NR_BUTTONS - 1
                Messages(ii).ButtonNr = ii
                Messages(ii).ButtonLabel = ""
                Messages(ii).Message = ""
            Next
        End Sub
    End Structure

    Friend Structure strucMessage
        Dim ButtonNr As Integer
        Dim ButtonLabel As String
        Dim Message As String
    End Structure
    Friend Structure strucCode
        Dim Character As String
        Dim Prosign As String
    End Structure

    Friend MorseCode() As strucCode = Nothing

    Friend SetupFileName As String
    Friend dsSetup As DataSet

#Region "ProgramModuleLevelVariables"
    Friend strCodeFile As String
    Friend dsCode As DataSet
    Friend strProfilesFile As String
    Friend dsProfiles As DataSet
    Friend ExitFlag As Boolean
    Friend CurrentProfile As strucProfile
    Friend ProfileList() As String = Nothing
#End Region

#Region "SetupDataParameters"

    Friend Property ActiveProfile() As String
        Get
            Return SetupDataParameter("ActiveProfile")
        End Get
        Set(ByVal value As String)
            SetupDataParameter("ActiveProfile") = value
        End Set
    End Property

    Friend Property AlwaysOnTop() As Boolean
        Get
            Return CType(SetupDataParameter("AlwaysOnTop", "False"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            ' Converting a Boolean to String gives "True" or "False", the forms the getter
            ' converts back.
            SetupDataParameter("AlwaysOnTop") = CType(value, String)
        End Set
    End Property

    Friend Property Autoconnect() As Boolean
        Get
            Return CType(SetupDataParameter("Autoconnect", "False"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            SetupDataParameter("Autoconnect") = CType(value, String)
        End Set
    End Property

    Friend Property CWspeed() As Integer
        Get
            ' No default is passed here, unlike the other numeric settings; CreateSetupFile seeds
            ' "10".
            Return CInt(SetupDataParameter("CWspeed"))
        End Get
        Set(ByVal value As Integer)
            SetupDataParameter("CWspeed") = CType(value, String)
        End Set
    End Property

    Friend Property EditMessageWindowPosition() As Point
        Get
            Return StringToPoint(SetupDataParameter("EditMessageWindowPosition", "0,0"))
        End Get
        Set(ByVal value As Point)
            ' Point.ToString gives a form like "{X=120,Y=45}", which StringToPoint strips back to
            ' "120,45".
            SetupDataParameter("EditMessageWindowPosition") = value.ToString
        End Set
    End Property

    Friend Property EditProfilesWindowPosition() As Point
        Get
            Return StringToPoint(SetupDataParameter("EditProfilesWindowPosition", "0,0"))
        End Get
        Set(ByVal value As Point)
            SetupDataParameter("EditProfilesWindowPosition") = value.ToString
        End Set
    End Property

    Friend Property InputPort() As String
        Get
            Return SetupDataParameter("InputPort")
        End Get
        Set(ByVal value As String)
            SetupDataParameter("InputPort") = value
        End Set
    End Property

    Friend Property InputPortInfo() As strucCOMportInfo
        Get
            Return COMportInfoFromString(SetupDataParameter("InputPortInfo", "9600,None,8,One"))
        End Get
        Set(ByVal value As strucCOMportInfo)
            SetupDataParameter("InputPortInfo") = COMportInfoToString(value)
        End Set
    End Property

    Friend Property MainWindowPosition() As Point
        Get
            Return StringToPoint(SetupDataParameter("MainWindowPosition", "0,0"))
        End Get
        Set(ByVal value As Point)
            SetupDataParameter("MainWindowPosition") = value.ToString
        End Set
    End Property

    Friend Property MyCall() As String
        Get
            ' The value is uppercased on read as well, so a lowercase value edited into the file
            ' still comes back uppercase.
            Return UCase$(SetupDataParameter("MyCall"))
        End Get
        Set(ByVal value As String)
            SetupDataParameter("MyCall") = UCase$(value)
        End Set
    End Property

    Friend Property OptionsWindowPosition() As Point
        Get
            Return StringToPoint(SetupDataParameter("OptionsWindowPosition", "0,0"))
        End Get
        Set(ByVal value As Point)
            SetupDataParameter("OptionsWindowPosition") = value.ToString
        End Set
    End Property

    Friend Property RepeatDelay() As Integer
        Get
            ' Val returns 0 for text that is not numeric, so this getter does not throw on a bad
            ' stored value.
            Return CInt(Val(SetupDataParameter("RepeatDelay", "1")))
        End Get
        Set(ByVal value As Integer)
            SetupDataParameter("RepeatDelay") = CType(value, String)
        End Set
    End Property

    Friend Property RepeatOn() As Boolean
        Get
            Return CType(SetupDataParameter("RepeatOn", "False"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            SetupDataParameter("RepeatOn") = CType(value, String)
        End Set
    End Property

    Friend Property SendImmediately() As Boolean
        Get
            Return CType(SetupDataParameter("SendImmediately", "False"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            SetupDataParameter("SendImmediately") = CType(value, String)
        End Set
    End Property

    Private Property SetupDataParameter(ByVal strParameter As String, Optional strDefault As String = Nothing) As String
        Get
            ' Gets requested parameter value from Setup dataset
            Dim ErrMsg As String = ""
            Dim strVal As String = ""

            If GetDataSetValue(dsSetup, "Setup", "ParameterName", strParameter, "ParameterValue", strVal, strDefault, ErrMsg) Then
                Return strVal
            Else
                MsgBox("Error getting '" & strParameter & "' value!" & vbNewLine & vbNewLine & ErrMsg, MsgBoxStyle.Exclamation, "ERROR SETTING SETUP PARAMETER!")
                ' Getters that convert the result with CType or CInt receive this marker string
                ' instead of a value when the lookup fails.
                Return "***ERROR***"
            End If
        End Get
        Set(ByVal value As String)
            'Sets the specified parameter value in Setup dataset, and writes result to disk
            Dim ErrMsg As String = ""

            ' If the dataset update fails the file is not written. On success every property
            ' assignment rewrites the whole setup file.
            If Not SetDataSetValue(dsSetup, "Setup", "ParameterName", strParameter, "ParameterValue", value, ErrMsg) Then
                MsgBox("Error setting '" & strParameter & "' value!" & vbNewLine & vbNewLine & ErrMsg, MsgBoxStyle.Exclamation, "ERROR SETTING SETUP PARAMETER!")
                Exit Property
            End If

            ' Save Setup data to disk
            If Not SaveXMLdata(SetupFileName, dsSetup, ErrMsg) Then
                MsgBox("Error setup data!" & vbNewLine & vbNewLine & ErrMsg, MsgBoxStyle.Exclamation, "ERROR SAVING SETUP DATA!")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Example: bytes {65} plus "BC" gives {65, 66, 67}. An empty string leaves the array
    ''' unchanged, and a Nothing array throws on .Length.
    ''' </summary>
    Friend Function AppendToArray(ByVal byteInput() As Byte, ByVal strNew As String) As Byte()

        'Appends a string to an existing byte array
        Dim ArrLen As Integer = byteInput.Length      ' Get existing length
        Dim StrLen As Integer = strNew.Length         ' Get length of string to be appended
        ReDim Preserve byteInput(ArrLen + StrLen - 1) ' Increase length of byte array

        For ii As Integer = 1 To StrLen
            ' Mid$ is 1-based, hence the ii - 1 offset. Each character becomes one byte, and a
            ' character whose Asc code exceeds 255 makes CByte throw.
            byteInput(ArrLen + ii - 1) = CByte(Asc(Mid$(strNew, ii, 1)))
        Next 'ii

        Return byteInput

    End Function

    Friend Function AppendToArray(ByVal byteInput() As Byte, ByVal byteNew() As Byte) As Byte()

        'Appends a byte array to an existing byte array
        Dim ArrLen As Integer = byteInput.Length      ' Get existing length
        Dim NewLen As Integer = byteNew.Length        ' Get length of new section
        ReDim Preserve byteInput(ArrLen + NewLen - 1) ' Increase length of byte array

        For ii As Integer = 0 To NewLen - 1
            byteInput(ArrLen + ii) = byteNew(ii)
        Next 'ii

        Return byteInput

    End Function

    ''' <summary>
    ''' Adds the DefaultSpeed column when a file lacks it and saves the file only in that case.
    ''' Returns False with ErrMsg set when the table or the ProfileName column is missing or the
    ''' save fails.
    ''' </summary>
    Friend Function CheckProfilesTableStructure(ByRef ds As DataSet, Optional ByRef ErrMsg As String = "") As Boolean
        ' Checks the structure of the Profiles table, adding changes necessary for this version of the program
        Try
            Dim blnHaveNameKey As Boolean = False
            Dim blnHaveSpeedColumn As Boolean = False

            With ds.Tables.Item("Profiles")

                ' Reading columnname through Object is late-bound and needs Option Strict Off.
                For Each ColumnDefinition As Object In .Columns
                    Select Case ColumnDefinition.columnname
                        Case "ProfileName"
                            blnHaveNameKey = True
                        Case "DefaultSpeed"
                            blnHaveSpeedColumn = True
                    End Select
                Next ' ColumnDefinition

                ' Check if Profiles table name column is still there
                If Not blnHaveNameKey Then  ' This should never happen --Exit with an error if it does!
                    ' Without ProfileName no profile or button can be matched, so loading stops
                    ' here.
                    Throw New ApplicationException("'Profiles' table structure is corrupt & cannot be recovered.  Primary key column is missing.")
                End If

                ' Check for new Default Speed parameter in each profile
                If Not blnHaveSpeedColumn Then ' Add default speed column; set it to 20 WPM in each profile
                    ' Existing rows are also set explicitly below, so every profile ends up
                    ' holding 20.
                    Dim DefaultSpeedColumn As New DataColumn("DefaultSpeed", Type.GetType("System.Int32"))
                    With DefaultSpeedColumn  ' Set up structure of new column
                        .AllowDBNull = False
                        .AutoIncrement = False
                        .Unique = False
                        .DefaultValue = 20
                    End With
                    .Columns.Add(DefaultSpeedColumn)

                    ' Set new column value for each profile = 20 WPM
                    Dim dra() As DataRow = .Select
                    For ii As Integer = 0 To dra.Length - 1
                        dra(ii)("DefaultSpeed") = 20
                    Next 'ii

                    .AcceptChanges() ' Save changes
                    ds.AcceptChanges()

                    ' Save XML file
                    If Not SaveXMLdata(strProfilesFile, ds, ErrMsg) Then
                        Throw New ApplicationException(ErrMsg)
                    End If
                End If  ' Not blnHaveSpeedColumn

            End With ' ds.Tables.Item("Profiles")
            CheckProfilesTableStructure = True

        Catch ex As Exception
            ErrMsg = ex.Message
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Parses "Baud,Parity,DataBits,StopBits", for example "9600,None,8,One". Fewer than four parts
    ''' throws IndexOutOfRangeException, and a non-numeric baud or data-bit count throws
    ''' InvalidCastException; neither is caught here.
    ''' </summary>
    Friend Function COMportInfoFromString(ByVal strInfo As String) As strucCOMportInfo

        ' Initialize answer
        Dim PortInfo As New strucCOMportInfo

        'Extract settings (separate substrings of sting) into an array; parse out values
        Dim strInfoArray() As String = Split(strInfo, ",")

        ' Assemble info into structure
        PortInfo.Baud = CInt(strInfoArray(0))
        ' A parity name not listed here leaves Parity at its zero value, None.
        Select Case strInfoArray(1)
            Case System.Enum.GetName(GetType(Parity), Parity.None)
                PortInfo.Parity = Parity.None
            Case System.Enum.GetName(GetType(Parity), Parity.Odd)
                PortInfo.Parity = Parity.Odd
            Case System.Enum.GetName(GetType(Parity), Parity.Even)
                PortInfo.Parity = Parity.Even
            Case System.Enum.GetName(GetType(Parity), Parity.Mark)
                PortInfo.Parity = Parity.Mark
            Case System.Enum.GetName(GetType(Parity), Parity.Space)
                PortInfo.Parity = Parity.Space
        End Select
        PortInfo.DataBits = CInt(strInfoArray(2))
        ' A stop-bits name not listed here leaves StopBits at its zero value, StopBits.None.
        Select Case strInfoArray(3)
            Case System.Enum.GetName(GetType(StopBits), StopBits.One)
                PortInfo.StopBits = StopBits.One
            Case System.Enum.GetName(GetType(StopBits), StopBits.OnePointFive)
                PortInfo.StopBits = StopBits.OnePointFive
            Case System.Enum.GetName(GetType(StopBits), StopBits.Two)
                PortInfo.StopBits = StopBits.Two
        End Select

        Return PortInfo

    End Function

    Friend Function COMportInfoToString(ByVal PortInfo As strucCOMportInfo) As String

        'Create string array
        Dim strArray(3) As String

        ' Assign info to strings in array
        strArray(0) = CStr(PortInfo.Baud)
        ' Enum.ToString writes the same names COMportInfoFromString compares against, so
        ' "9600,None,8,One" round-trips.
        strArray(1) = PortInfo.Parity.ToString
        strArray(2) = CStr(PortInfo.DataBits)
        strArray(3) = PortInfo.StopBits.ToString

        Return Join(strArray, ",")

    End Function

    Friend Function CreateProfilesFile(Optional ByRef ErrMsg As String = "") As Boolean
        Try
            'Declarations
            Dim newColumn As DataColumn

            'This function creates a new Profiles xml file, and overwrites any current file that may exist.

            ' Create Profiles table
            Dim tblProfiles As New DataTable("Profiles") ' Create table
            ' Define and add table columns
            '   Profiles names list
            '       Profile name
            newColumn = New DataColumn("ProfileName", System.Type.GetType("System.String"))
            newColumn.AllowDBNull = False
            newColumn.AutoIncrement = False
            newColumn.Unique = True
            newColumn.DefaultValue = ""
            tblProfiles.Columns.Add(newColumn)
            '       Default CW speed
            newColumn = New DataColumn("DefaultSpeed", System.Type.GetType("System.Int32"))
            newColumn.AllowDBNull = False
            newColumn.AutoIncrement = False
            newColumn.Unique = False
            newColumn.DefaultValue = 20
            tblProfiles.Columns.Add(newColumn)

            ' Initialize a "Default" profile name such that we can create a valid xml file
            tblProfiles.Rows.Add(New Object() {"Default"}) ' Create new row for "Default" profile name and commit
            tblProfiles.AcceptChanges()

            'Delcare Buttons table
            Dim tblButtons As New DataTable("Buttons") ' Create table
            '   Profile name
            newColumn = New DataColumn("ProfileName", System.Type.GetType("System.String"))
            newColumn.AllowDBNull = False
            newColumn.AutoIncrement = False
            newColumn.Unique = False
            newColumn.DefaultValue = ""
            tblButtons.Columns.Add(newColumn)
            '   Button number
            newColumn = New DataColumn("ButtonNr", System.Type.GetType("System.Byte"))
            newColumn.AllowDBNull = False
            newColumn.AutoIncrement = False
            newColumn.Unique = False
            newColumn.DefaultValue = 0
            tblButtons.Columns.Add(newColumn)
            '   Button label
            newColumn = New DataColumn("Label", System.Type.GetType("System.String"))
            newColumn.AllowDBNull = False
            newColumn.AutoIncrement = False
            newColumn.Unique = False
            newColumn.DefaultValue = ""
            tblButtons.Columns.Add(newColumn)
            '   Message
            newColumn = New DataColumn("Message", System.Type.GetType("System.String"))
            newColumn.AllowDBNull = False
            newColumn.AutoIncrement = False
            newColumn.Unique = False
            newColumn.DefaultValue = ""
            tblButtons.Columns.Add(newColumn)

            ' Initialize a "Default" button for "Default" profile
            tblButtons.Rows.Add(New Object() {"Default", 0, "{MYCALL}", "{MYCALL}"}) ' Create new row for "Default" profile button and commit
            tblButtons.AcceptChanges()

            ' Create Profiles dataset
            Dim dsProfiles As New DataSet
            dsProfiles.DataSetName = "MorseKeyer_Profiles"
            dsProfiles.Tables.Add(tblProfiles)
            dsProfiles.Tables.Add(tblButtons)
            dsProfiles.AcceptChanges()

            'Make sure directory out structure exists
            If Not My.Computer.FileSystem.DirectoryExists(MyDataPath) Then
                My.Computer.FileSystem.CreateDirectory(MyDataPath)
            End If

            ' Save file to disk
            CreateProfilesFile = SaveXMLdata(strProfilesFile, dsProfiles, ErrMsg)

        Catch ex As Exception
            ErrMsg = "FUNCTION:  CreateProfilesFile -- " & ex.Message & vbNewLine
            Return False
        End Try
    End Function

    Friend Function CreateSetupFile(ByVal strSetupFile As String, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            ' Define structure of Setup table
            Dim newColumn As DataColumn
            Dim tblSetup As New DataTable("Setup")
            newColumn = New DataColumn
            newColumn.DataType = Type.GetType("System.String")
            newColumn.ColumnName = "ParameterName"
            tblSetup.Columns.Add(newColumn)
            newColumn = New DataColumn
            newColumn.DataType = Type.GetType("System.String")
            newColumn.ColumnName = "ParameterValue"
            tblSetup.Columns.Add(newColumn)

            ' Populate Setup table with default values
            tblSetup.Rows.Add(New Object() {"ActiveProfile", ""})
            tblSetup.Rows.Add(New Object() {"AlwaysOnTop", "False"})
            tblSetup.Rows.Add(New Object() {"Autoconnect", "False"})
            tblSetup.Rows.Add(New Object() {"CWspeed", "10"})
            tblSetup.Rows.Add(New Object() {"EditMessageWindowPosition", "0,0"})
            tblSetup.Rows.Add(New Object() {"EditProfilesWindowPosition", "0,0"})
            tblSetup.Rows.Add(New Object() {"InputPort", ""})
            tblSetup.Rows.Add(New Object() {"InputPortInfo", "9600,None,8,One"})
            tblSetup.Rows.Add(New Object() {"MainWindowPosition", "0,0"})
            tblSetup.Rows.Add(New Object() {"MyCall", ""})
            tblSetup.Rows.Add(New Object() {"OptionsWindowPosition", "0,0"})
            tblSetup.Rows.Add(New Object() {"RepeatDelay", "1"})
            tblSetup.Rows.Add(New Object() {"RepeatOn", "False"})
            tblSetup.Rows.Add(New Object() {"SendImmediately", "False"})

            ' Create Setup dataset
            Dim dsSetup As New DataSet
            dsSetup.DataSetName = "MorseKeyer6k_Setup_Data"
            dsSetup.Tables.Add(tblSetup)
            dsSetup.AcceptChanges()

            'Make sure directory out structure exists
            If Not Directory.Exists(MyDataPath) Then
                Directory.CreateDirectory(MyDataPath)
            End If

            ' Save file to disk
            CreateSetupFile = SaveXMLdata(strSetupFile, dsSetup, ErrMsg)


        Catch ex As Exception
            ErrMsg = ex.Message
            Return False
        End Try
    End Function

    Friend Function DeleteProfile(ByVal strProfile As String, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            ' Delete table entry
            Dim dra() As DataRow = dsProfiles.Tables("Profiles").Select("ProfileName = '" & Replace(strProfile, "'", "''") & "'")
            If dra.Length > 0 Then
                For ii As Integer = 0 To dra.Length - 1
                    dra(ii).Delete()
                Next ' ii
            End If

            ' Delete all associated button assignments
            Dim drb() As DataRow = dsProfiles.Tables("Buttons").Select("ProfileName = '" & Replace(strProfile, "'", "''") & "'")
            If drb.Length > 0 Then
                For ii As Integer = 0 To drb.Length - 1
                    drb(ii).Delete()
                Next ' ii
            End If

            ' AcceptChanges removes the deleted rows from the tables for good before the file is
            ' written.
            dsProfiles.AcceptChanges()
            Return SaveXMLdata(strProfilesFile, dsProfiles, ErrMsg)

        Catch ex As Exception
            ErrMsg = "FUNCTION:  DeleteProfile -- " & ex.Message & vbNewLine
            Return False
        End Try

    End Function

    Friend Function GetProfile(ByVal ProfileName As String, ByRef Profile As strucProfile, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            ' Retrieve profile structure from Profiles dataset
            Dim dtbProfiles As DataTable = dsProfiles.Tables("Profiles")
            Dim dra() As DataRow = dtbProfiles.Select("ProfileName = '" & Replace(ProfileName, "'", "''") & "'")
            Select Case dra.Length
                Case 0  ' Not found
                    Throw New ApplicationException("No profile found with name '" & ProfileName & "'!")
                Case 1  ' found, process results
                    ' Starting from a blank profile leaves any button with no stored row empty,
                    ' and keeps the speed at 20 if the DefaultSpeed column is absent.
                    Profile.Initialize()
                    With dtbProfiles
                        For Each ColumnDefinition As Object In .Columns
                            Select Case ColumnDefinition.ColumnName
                                Case "ProfileName"
                                    Profile.Name = CStr(dra(0)("ProfileName"))
                                Case "DefaultSpeed"
                                    Profile.Speed = CInt(dra(0)("DefaultSpeed"))
                            End Select
                        Next
                    End With
                    ' Pick up messages that are assigned to buttons
                    Dim drb() As DataRow = dsProfiles.Tables("Buttons").Select("ProfileName = '" & Replace(Profile.Name, "'", "''") & "'")
                    If drb.Length > 0 Then
                        Dim bb As Byte
                        For ii As Integer = 0 To drb.Length - 1 ' assign values to the appropriate button
                            ' A ButtonNr outside 0 to NR_BUTTONS - 1 makes the array index fail,
                            ' and the Catch then resets the whole profile.
                            bb = CByte(drb(ii)("ButtonNr"))
                            Profile.Messages(bb).ButtonNr = bb
                            Profile.Messages(bb).ButtonLabel = CStr(drb(ii)("Label"))
                            Profile.Messages(bb).Message = CStr(drb(ii)("Message"))
                        Next 'ii
                    End If
                Case Else  ' whoa -- that shouldn't be
                    Throw New ApplicationException("Multiple profiles found with name '" & ProfileName & "'!")
            End Select

            Return True

        Catch ex As Exception
            ' On any failure the caller gets a blank profile, never a partly filled one.
            Profile.Initialize()
            ErrMsg = "FUNCTION:  GetProfile -- " & ex.Message & vbNewLine
            Return False
        End Try

    End Function

    Friend Function GetProfileList(ByVal ds As DataSet, ByRef strProfiles() As String, Optional ByRef ErrMsg As String = "") As Boolean
        ' Gets list of profile names in the "Profiles" table of a dataset
        Try
            ' An empty filter with sort "ProfileName" returns every row in ascending name order.
            Dim dra() As DataRow = ds.Tables("Profiles").Select("", "ProfileName")

            ' Empty list -- return a null array
            If dra.Length = 0 Then
                ' ProfilesOkay treats Nothing as "no profiles", so an empty table must give
                ' Nothing rather than a zero-length array.
                strProfiles = Nothing
            Else
                ' Create string list of names
                ReDim strProfiles(dra.Length - 1)
                For ii As Integer = 0 To dra.Length - 1
                    strProfiles(ii) = CStr(dra(ii)("ProfileName"))
                Next
            End If

            Return True

        Catch ex As Exception
            strProfiles = Nothing
            ErrMsg = "FUNCTION:  GetProfileList -- " & ex.Message & vbNewLine
            Return False
        End Try
    End Function

    Friend Function IsFunctionKey(ByVal e As System.Windows.Forms.KeyEventArgs, Optional ByRef Nr As Short = 0S, Optional ByRef IsShift As Boolean = False, Optional ByRef IsCtrl As Boolean = False, Optional ByRef IsAlt As Boolean = False) As Boolean
        ' Determines if a key captured by the forms KeyDown event is a function key; returns information about the function key as well
        ' Parameters:
        '  e -- object argument passed by the calling form's KeyDown event
        '  Nr -- Nr of function key (Nat a button number)
        '  IsShift -- TRUE if SHIFT + function key detected, False otherwise
        '  IsCtrl -- TRUE if CONTROL + function key detected, False otherwise
        '  IsAlt -- TRUE if ALT + function key detected, False otherwise

        Select Case e.KeyCode
            ' Nr is zero-based, F1 = 0 through F12 = 11, matching the Messages index and ButtonNr.
            Case Keys.F1 : IsFunctionKey = True : Nr = 0S
            Case Keys.F2 : IsFunctionKey = True : Nr = 1S
            Case Keys.F3 : IsFunctionKey = True : Nr = 2S
            Case Keys.F4 : IsFunctionKey = True : Nr = 3S
            Case Keys.F5 : IsFunctionKey = True : Nr = 4S
            Case Keys.F6 : IsFunctionKey = True : Nr = 5S
            Case Keys.F7 : IsFunctionKey = True : Nr = 6S
            Case Keys.F8 : IsFunctionKey = True : Nr = 7S
            Case Keys.F9 : IsFunctionKey = True : Nr = 8S
            Case Keys.F10 : IsFunctionKey = True : Nr = 9S
            Case Keys.F11 : IsFunctionKey = True : Nr = 10S
            Case Keys.F12 : IsFunctionKey = True : Nr = 11S
            ' NO_MESSAGE (-1) marks any other key.
            Case Else : IsFunctionKey = False : Nr = NO_MESSAGE
        End Select

        ' Get state of SHIFT, CONTROL and ALT keys
        If IsFunctionKey Then
            IsShift = e.Shift
            IsCtrl = e.Control
            IsAlt = e.Alt
        Else
            IsShift = False
            IsCtrl = False
            IsAlt = False
        End If

    End Function

    Friend Function IsValidChar(ByVal strChar As Char) As Boolean
        Select Case strChar
            ' The punctuation includes + & = / ( $, the characters Prosign returns, so converted
            ' prosigns pass this check.
            Case "a"c To "z"c, "A"c To "Z"c, "0"c To "9"c, " "c, "!"c, "@"c, _
                "$"c, "&"c, "("c, ")"c, "-"c, "_"c, "="c, "+"c, ";"c, ":"c, "'"c, _
                ","c, "."c, "/"c, "?"c
                Return True
            Case Else
                Return False
        End Select
    End Function

    Friend Function IsValidPortName(ByVal PortName As String) As Boolean
        ' "#" matches one digit, so COM0 through COM99 pass in any letter case; COM100 or a name
        ' with a trailing colon does not.
        Return UCase$(PortName) Like "COM#" Or UCase$(PortName) Like "COM##"
    End Function

    ''' <summary>
    ''' Order matters: the structure check may add DefaultSpeed and rewrite the file before the name
    ''' list is built.
    ''' </summary>
    Friend Function LoadProfiles(ByVal strFile As String, ByRef ds As DataSet, ByRef strProfiles() As String, Optional ByRef ErrMsg As String = "") As Boolean
        'Load profiles dataset & get a sorted  list of profile names

        Try
            ' Load Profiles dataset
            If Not LoadXMLdata(strFile, ds, , ErrMsg) Then
                Throw New ApplicationException(ErrMsg)
            End If

            ' Check that profiles table is valid and up to date for this version of program
            If Not CheckProfilesTableStructure(ds, ErrMsg) Then
                Throw New ApplicationException(ErrMsg)
            End If

            ' Get list of profile names
            Return GetProfileList(ds, strProfiles, ErrMsg)
        Catch ex As Exception
            ErrMsg = "FUNCTION:  LoadProfiles -- " & ex.Message & vbNewLine
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This depends on ProfileList being filled from GetProfileList, which gives Nothing for an
    ''' empty table or on error.
    ''' </summary>
    Friend Function ProfilesOkay() As Boolean
        ' Checks that application Profiles dataset is loaded and has profiles
        Return Not IsNothing(ProfileList)
    End Function

    Friend Function Prosign(ByVal strProsign As String) As Char

        ' Returns prosign associated with command character passed when it is found; 
        '   otherwise returns a null.  In all cases the calling procedure must
        '   uppercase the prosign.
        Select Case UCase$(strProsign)
            ' The input is uppercased first, so "\ar" also returns "+". Unknown codes return
            ' vbNullChar.
            Case "\AR" : Return "+"c
            Case "\BK" : Return "&"c
            Case "\BT" : Return "="c
            Case "\DN" : Return "/"c
            Case "\KN" : Return "("c
            Case "\SK" : Return "$"c
            Case Else : Return vbNullChar
        End Select

    End Function

    Friend Function SaveProfile(ByVal Profile As strucProfile, ByRef ds As DataSet, Optional ByRef ErrMsg As String = "") As Boolean
        ' Adds or updates profile information to Profiles datasets
        Try
            ' Delete profile from datasets, if it exists
            If Not DeleteProfile(Profile.Name, ErrMsg) Then
                Throw New ApplicationException(ErrMsg)
            End If

            ' Insert profile data into datasets
            Dim drInsert As DataRow

            ' Insert profile name into profile list
            drInsert = ds.Tables("Profiles").NewRow
            drInsert("ProfileName") = Profile.Name
            drInsert("DefaultSpeed") = Profile.Speed
            ds.Tables("Profiles").Rows.Add(drInsert)

            ' Insert any newly-assigned buttons into the buttons table
            ' NOTE -- The dataset automatically removes any pre-existing button assignments for this profile.
            For ii As Integer = 0 To NR_BUTTONS - 1
                ' The new row comes from dsProfiles but is added to ds, and DeleteProfile above
                ' also works only on dsProfiles, so callers must pass dsProfiles as ds.
                drInsert = dsProfiles.Tables("Buttons").NewRow
                drInsert("ProfileName") = Profile.Name
                drInsert("ButtonNr") = Profile.Messages(ii).ButtonNr
                drInsert("Label") = Profile.Messages(ii).ButtonLabel
                drInsert("Message") = Profile.Messages(ii).Message
                ds.Tables("Buttons").Rows.Add(drInsert)
            Next

            ' Commit changes to dataset
            ds.AcceptChanges()

            ' Save data to disk
            SaveProfile = SaveXMLdata(strProfilesFile, ds, ErrMsg)

        Catch ex As Exception
            ErrMsg = "FUNCTION:  SaveProfile -- " & ex.Message & vbNewLine
            Return False

        End Try

    End Function

    Friend Function SmartSDRisRunning() As Boolean
        Try
            ' Look for the SmartSDR process
            Dim pList As Process() = Process.GetProcessesByName("SmartSDR")

            ' Otherwise...
            Return Not IsNothing(pList(0))
        Catch exGP As Exception
            ' If we get an error with GetProcessesByName, SmartSDR mast not be running
            Return False
        End Try
    End Function

    Friend Function StringToPoint(ByVal strPoint As String) As Point
        Dim strVal As String = strPoint

        ' Strip any formatting from the string
        strVal = Replace(strVal, "(", "")
        strVal = Replace(strVal, ")", "")
        strVal = Replace(strVal, "{", "")
        strVal = Replace(strVal, "}", "")
        strVal = Replace(strVal, "X", "")
        strVal = Replace(strVal, "Y", "")
        strVal = Replace(strVal, "=", "")

        ' Look for separator
        Dim s() As String = Split(strVal, ",")

        ' Convert to a point
        StringToPoint = New Point(CInt(Val(s(0))), CInt(Val(s(1))))
    End Function

    Friend Sub HighlightProsigns(ByRef rtb As RichTextBox)
        ' Highlights characters in a string that are representative of prosigns
        With rtb
            Dim saveStart As Integer = .SelectionStart      ' Save the current selection start point
            Dim saveLen As Integer = .SelectionLength       ' Save the current selection length
            ' Find the first "\" that starts a prosign
            Dim ch As Integer = -1
            Dim ind As Integer = 1
            Do While InStr(ind, .Text, "\") > 0
                ch = InStr(ind, .Text, "\")
                ' Set selection range and paint it light blue
                .SelectionStart = ch - 1
                .SelectionLength = 3
                .SelectionBackColor = Color.LightBlue
                ' Deselect prosign characters and reset index
                ind = ch + 3
                ' Repainting the rest of the text in the normal back color clears highlights left
                ' over from earlier edits.
                .SelectionStart = ind - 1
                .SelectionLength = .Text.Length
                .SelectionBackColor = .BackColor
            Loop
            ' Restore the original selection pointers and refresh the window
            .SelectionStart = saveStart
            .SelectionLength = saveLen
        End With

        ' Finally, refresh the form
        rtb.FindForm.Refresh()

    End Sub

End Module
