' Wraps discovery of radios through the FlexLib API and control of one selected radio, and doubles
' as the Windows Form used as its connect and no-radios dialog. The constructor runs the whole
' startup in order: it waits for radios to be found, picks one by serial number, auto-connect or
' the dialog, connects, and binds to a SmartSDR GUI client when the version allows it. Then it
' starts a 100 ms timer that watches the connection, re-binds or unbinds the client and raises
' TransmitSliceBandChanged. State is shared through CurrentRadio, ConnectedRadio and flags that
' event handlers set and wait loops poll while Application.DoEvents pumps messages, so those
' handlers can run on the same thread.
Imports Flex.Smoothlake.FlexLib

Public Class SSDRlib

    Public Radios As New List(Of Radio)

    ''' <summary>
    ''' Because these fields are WithEvents, the Handles clauses below follow whatever object is
    ''' assigned. Assigning Nothing, as CheckRadioConnection does, detaches them, and assigning the
    ''' radio back in the timer tick attaches them again.
    ''' </summary>
    Public WithEvents CurrentRadio As Radio = Nothing
    ''' <summary>
    ''' The SMeterDataReady handler follows this slice, so SMeter reports the slice last chosen by
    ''' SelectSlice.
    ''' </summary>
    Public WithEvents CurrentSlice As Slice = Nothing
    Public WithEvents CurrentPanadapter As Panadapter = Nothing
    ''' <summary>
    ''' Set only by SelectRadio. Every CWX_ member reads through it, so they need a radio to have
    ''' been selected first.
    ''' </summary>
    Public WithEvents CurrentCWX As CWX = Nothing

    Private MyName As String = ""     'user program name

    ''' <summary>
    ''' When True, the radio at position 0 is taken without showing the list, and the Connect button
    ''' is hidden.
    ''' </summary>
    Private AutoConnect As Boolean = False        'start with AutoConnect enabled
    ''' <summary>
    ''' True only while ConnectToRadio runs. The timer tick then skips its connection checks, and
    ''' CheckRadioConnection reports success.
    ''' </summary>
    Private ConnectionInProgress As Boolean = False
    ''' <summary>
    ''' Display strings for the radio list box. GetListOfRadios rebuilds them whenever the API
    ''' reports a radio added or removed.
    ''' </summary>
    Private ListOfRadios As ArrayList = New ArrayList

    Private NrSMeter As Int32 = 0

    Private SerialNumber As String = ""

    ''' <summary>
    ''' Seconds used by the discovery wait in the constructor, by FindRadio and by each reconnect
    ''' attempt in the timer tick.
    ''' </summary>
    Private TimeOut As Int32 = 15

    ''' <summary>
    ''' Drives the periodic connection check. Its Tick handler turns it off while it works and back
    ''' on at the end.
    ''' </summary>
    Private WithEvents tmrSSDR As New Timer

    ''' <summary>
    ''' The GUI client bound to the radio, or Nothing when no binding is in place.
    ''' </summary>
    Dim MyClient As GUIClient

    ''' <summary>
    ''' Strings exchanged with callers for FM settings. The Shared conversion functions map them to
    ''' and from the FlexLib enums.
    ''' </summary>
    Public Const OFFSET_DOWN = "DOWN"
    Public Const OFFSET_SIMPLEX = "SIMPLEX"
    Public Const OFFSET_UP = "UP"

    Public Const TONE_OFF = "OFF"
    Public Const TONE_TX = "CTCSS_TX"

    ''' <summary>
    ''' These nested enums hide the FlexLib types of the same name inside this class, which is why
    ''' the conversion functions spell out Flex.Smoothlake.FlexLib in full.
    ''' </summary>
    Public Enum FMToneMode
        Off
        CTCSS_TX
    End Enum

    Public Enum FMTXOffsetDirection
        Down
        Simplex
        Up
    End Enum

    ''' <summary>
    ''' Set by the MemoryRemoved handler and polled, then cleared, by both RemoveMemory overloads.
    ''' </summary>
    Dim _memoryremoved As Boolean = False   'flag used to denote that a memory was deleted
    ''' <summary>
    ''' Last band reported through TransmitSliceBandChanged. Because it starts empty, the first tick
    ''' that finds a transmit slice raises the event.
    ''' </summary>
    Private PrevTXBand As String = ""

    ''' <summary>
    ''' Copied from the constructor argument. The constructor and the tick bind only when it is
    ''' True.
    ''' </summary>
    Public Property BindingRequired As Boolean = False
    ''' <summary>
    ''' Set to True on each character CWX reports as sent. It stays True until a caller clears it.
    ''' </summary>
    Public Property CharacterSent As Boolean = False
    ''' <summary>
    ''' -1 until SelectRadio succeeds; after that it is the radio's index in API.RadioList at the
    ''' time it was selected. The list shifts as radios come and go, so the radio itself is kept in
    ''' ConnectedRadio, which the tick uses to recover CurrentRadio after a disconnect.
    ''' </summary>
    Public Property ConnectedRadioIndex As Int32 = -1
    Private ConnectedRadio As Radio = Nothing

    ''' <summary>
    ''' Reads ConnectedRadio rather than CurrentRadio, so the text is still available while a
    ''' disconnect has cleared CurrentRadio.
    ''' </summary>
    Public ReadOnly Property CurrentRadioInfo As String
        Get
            If (ConnectedRadioIndex = -1) Then Return ""
            Return ConnectedRadio.Model & " - " & ConnectedRadio.Callsign & " - " & ConnectedRadio.Nickname & "  (s/n " & ConnectedRadio.Serial & ")"

        End Get
    End Property

    Public ReadOnly Property CurrentRadioModel As String
        Get
            If (ConnectedRadioIndex = -1) Then Return ""
            Return ConnectedRadio.Model
        End Get
    End Property

    ''' <summary>
    ''' Passes straight through to CurrentCWX, so it needs SelectRadio to have run first.
    ''' </summary>
    Public Property CWX_Delay As Int32
        Set(value As Int32)
            CurrentCWX.Delay = value
        End Set
        Get
            Return CurrentCWX.Delay
        End Get
    End Property

    Public ReadOnly Property CWX_Macros As String()
        Get
            Return CurrentCWX.Macros
        End Get
    End Property

    Public Property CWX_Speed As Int32
        Set(value As Int32)
            CurrentCWX.Speed = value
        End Set
        Get
            Return CurrentCWX.Speed

        End Get
    End Property

    ''' <summary>
    ''' Lists each slice as its letter, " -- " and the slice's own text. Reading it clears
    ''' ListOfSlicesChanged, so a caller can poll the flag and re-read only after a slice is added
    ''' or removed.
    ''' </summary>
    Public ReadOnly Property ListOfSlices As String()
        Get
            Dim NrItems As Int32

            NrItems = CurrentRadio.SliceList.Count
            ListOfSlicesChanged = False

            Dim lclList As String() = Nothing

            ' With no slices NrItems is 0, so ReDim to -1 gives an empty array rather than
            ' Nothing.
            ReDim lclList(NrItems - 1)

            For i As Int32 = 0 To NrItems - 1

                ' The letter is the slice index offset from "A": index 0 gives "A" and index 2
                ' gives "C". The same mapping is used wherever a slice is named by a Char.
                lclList(i) = Chr(CurrentRadio.SliceList(i).Index + 65) & " -- " & CurrentRadio.SliceList(i).ToString

            Next

            Return lclList


        End Get
    End Property

    Private propListOfSlicesChanged As Boolean = False

    ''' <summary>
    ''' Set by the slice added and removed handlers, and cleared only by reading ListOfSlices.
    ''' </summary>
    Public Property ListOfSlicesChanged As Boolean
        Get
            Return propListOfSlicesChanged
        End Get
        Private Set(value As Boolean)
            propListOfSlicesChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Read from the panadapter of CurrentSlice, so SelectSlice must have picked a slice first.
    ''' </summary>
    Public ReadOnly Property MaximumPanadapterBandwidth As Double
        Get
            Return CurrentSlice.Panadapter.MaxBandwidth
        End Get
    End Property

    ''' <summary>
    ''' Returns a new list holding only memories with a frequency above zero, so adding or removing
    ''' items in it leaves the radio's own list unchanged.
    ''' </summary>
    Public ReadOnly Property MemoryList As List(Of Memory)
        Get

            Dim lclList As New List(Of Memory)

            For Each mem As Memory In CurrentRadio.MemoryList

                If (mem.Freq > 0) Then lclList.Add(mem)

            Next

            Return lclList

        End Get
    End Property

    Public ReadOnly Property MinimumPanadapterBandwidth As Double
        Get
            Return CurrentSlice.Panadapter.MinBandwidth
        End Get
    End Property

    ''' <summary>
    ''' Reports False both when no radio is selected and when the selected radio has dropped its
    ''' connection.
    ''' </summary>
    Public Function RadioConnected() As Boolean
        'return true if RADIO session has been opened
        If IsNothing(CurrentRadio) Then
            Return False
        Else
            Return CurrentRadio.Connected
        End If
    End Function

    ''' <summary>
    ''' Set by the API radio added and removed handlers. The timer tick clears it after refreshing
    ''' the visible form.
    ''' </summary>
    Public Property RadioListChanged As Boolean = False

    ''' <summary>
    ''' Writes are ignored and reads give -1 when no radio is selected.
    ''' </summary>
    Public Property RFPower As Int32
        Set(value As Int32)
            If Not IsNothing(CurrentRadio) Then
                CurrentRadio.RFPower = value
            End If
        End Set
        Get
            If IsNothing(CurrentRadio) Then
                Return -1
            Else
                Return CurrentRadio.RFPower
            End If

        End Get
    End Property

    ''' <summary>
    ''' Position in API.RadioList chosen for connecting, or -1 for none. It is filled by the list
    ''' box handlers, by FindRadio or as 0 under AutoConnect.
    ''' </summary>
    Public Property SelectedRadio As Int32

    Public Property SentCharacterIndex As Int32 = -1

    ''' <summary>
    ''' These default overloads let callers index the object by slice letter, list position or Slice
    ''' object and get the band name from FrequencyToBand.
    ''' </summary>
    Default Public ReadOnly Property SliceBand(strSlice As Char) As String
        Get
            Return FrequencyToBand(SliceFrequency(strSlice))
        End Get
    End Property

    Default Public ReadOnly Property SliceBand(index As Int32) As String
        Get
            Return FrequencyToBand(SliceFrequency(index))
        End Get
    End Property

    Default Public ReadOnly Property SliceBand(slc As Slice) As String
        Get
            Return FrequencyToBand(slc.Freq)
        End Get
    End Property

    ''' <summary>
    ''' Matches slices by letter, not by list position. The getter returns 0.0 when no slice has
    ''' that letter, and FrequencyToBand turns that into "GEN".
    ''' </summary>
    Public Property SliceFrequency(strSlice As Char) As Double
        Set(value As Double)
            For Each slc As Slice In CurrentRadio.SliceList
                If Chr(slc.Index + 65) = strSlice Then
                    slc.Freq = value
                End If
            Next
        End Set
        Get
            For Each slc As Slice In CurrentRadio.SliceList
                If Chr(slc.Index + 65) = strSlice Then Return slc.Freq
            Next

            Return 0.0


        End Get
    End Property

    ''' <summary>
    ''' This overload indexes SliceList by position, which need not equal a slice's Index. Letters,
    ''' by contrast, come from Index.
    ''' </summary>
    Public Property SliceFrequency(Index As Int32) As Double
        Set(value As Double)
            CurrentRadio.SliceList(Index).Freq = value
        End Set
        Get
            Return CurrentRadio.SliceList(Index).Freq
        End Get
    End Property

    ''' <summary>
    ''' Last value from the CurrentSlice SMeterDataReady handler.
    ''' </summary>
    Public Property SMeter As Single

    Private propSWR As Single = 0.0
    Private NrSWR As Int32 = 0

    ''' <summary>
    ''' Reading waits for up to 20 samples of transmit SWR and then restarts the average. While not
    ''' transmitting it returns 0.0 at once.
    ''' </summary>
    Public Property SWR As Single
        Get
            If (Not CurrentRadio.Mox) Then Return 0.0    'only SWR during transmit

            For i As Int32 = 1 To 3

                ' DoEvents lets the SWRDataReady handler feed samples into the setter. The wait
                ' ends at 20 samples or as soon as MOX drops.
                While ((NrSWR < 20) And (CurrentRadio.Mox))

                    Application.DoEvents()

                End While

                If (propSWR > 0.0) Then
                    Exit For
                End If

            Next

            ' Clearing the count means the next sample has weight 1 and replaces the old average
            ' outright.
            NrSWR = 0

            Return propSWR

        End Get
        Private Set(value As Single)
            ' Keeps a running mean. With no samples, 1.5 gives 1.5 and a count of 1; then 1.7
            ' gives (1 × 1.5 + 1.7) / 2 = 1.6 and a count of 2. Zero and negative values are
            ' dropped.
            If (value > 0) Then
                propSWR = (((NrSWR * propSWR) + value) / (NrSWR + 1))
                NrSWR += 1
            End If

        End Set
    End Property

    ''' <summary>
    ''' Last PA temperature from the radio's PATempDataReady event.
    ''' </summary>
    Public Property Temperature As Single

    Private propTransmitSliceBand As String = ""

    ''' <summary>
    ''' Prefers the radio's TransmitSlice and falls back to the first slice flagged IsTransmitSlice.
    ''' It returns Nothing when no radio is connected or no slices exist.
    ''' </summary>
    Public ReadOnly Property TransmitSlice As Slice
        Get
            'return nothing if radio session has not been opened
            If Not IsNothing(CurrentRadio) AndAlso CurrentRadio.Connected AndAlso CurrentRadio.SliceList.Count > 0 Then
                'return the transmit slice
                If Not IsNothing(CurrentRadio.TransmitSlice) Then
                    Return CurrentRadio.TransmitSlice
                Else
                    For Each slc As Slice In CurrentRadio.SliceList
                        If (slc.IsTransmitSlice) Then
                            Return slc
                        End If
                    Next

                End If
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Band of the transmit slice, for example "20m" at 14.074 MHz, or "" when there is no transmit
    ''' slice.
    ''' </summary>
    Public ReadOnly Property TransmitSliceBand As String
        Get
            'return nothing if radio session has not been opened
            If IsNothing(TransmitSlice) Then
                Return ""
            Else
                Return FrequencyToBand(TransmitSlice.Freq)
            End If
        End Get
    End Property

    Public ReadOnly Property TransmitSliceIndex As Int32
        Get
            'return nothing if radio session has not been opened
            If IsNothing(TransmitSlice) Then
                Return -1
            Else
                Return TransmitSlice.Index
            End If
        End Get
    End Property

    ''' <summary>
    ''' Before starting or stopping tune, the sample count is cleared so the next SWR read averages
    ''' only new readings.
    ''' </summary>
    Public Property Tune As Boolean
        Set(value As Boolean)
            If Not IsNothing(CurrentRadio) Then

                ' The setter drops a zero, so clearing NrSWR is what restarts the average.
                SWR = 0
                NrSWR = 0

                CurrentRadio.TXTune = value
            End If
        End Set
        Get
            Return Not IsNothing(CurrentRadio) AndAlso CurrentRadio.TXTune
        End Get
    End Property

    Public Property TunePower As Int32
        Set(value As Int32)
            If Not IsNothing(CurrentRadio) Then
                CurrentRadio.TunePower = value
            End If
        End Set
        Get
            If IsNothing(CurrentRadio) Then
                Return -1
            Else
                Return CurrentRadio.TunePower
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike TransmitSliceIndex, this uses only the radio's TransmitSlice and does not scan for
    ''' IsTransmitSlice, so the two can differ.
    ''' </summary>
    Public ReadOnly Property TXSliceIndex As Int32
        Get
            'return nothing if radio session has not been opened
            If IsNothing(CurrentRadio) OrElse Not CurrentRadio.Connected Then
                Return -1
            Else
                'return the transmit slice
                If (CurrentRadio.SliceList.Count > 0) Then
                    If Not IsNothing(CurrentRadio.TransmitSlice) Then
                        Return CurrentRadio.TransmitSlice.Index
                    End If

                End If
                Return -1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same lookup as TXSliceIndex, returned as a letter, with "?" when there is none.
    ''' </summary>
    Public ReadOnly Property TXSliceName As Char
        Get
            'return nothing if radio session has not been opened
            If IsNothing(CurrentRadio) OrElse Not CurrentRadio.Connected Then
                Return "?"c
            Else
                'return the transmit slice
                If (CurrentRadio.SliceList.Count > 0) Then
                    If Not IsNothing(CurrentRadio.TransmitSlice) Then
                        Return Chr(CurrentRadio.TransmitSlice.Index + 65)
                    End If

                End If
                Return "?"c
            End If
        End Get
    End Property

    ''' <summary>
    ''' Set by the VoltsDataReady handler after version scaling.
    ''' </summary>
    Public Property Volts As Single


    ''' <summary>
    ''' Passes on the character index reported by the CWX object.
    ''' </summary>
    Public Event CharSent(CharacterIndex As Int32)

    Public Event MemoryAdded(ByRef m As Memory)

    Public Event MemoryListChanged()

    Public Event MemoryRemoved(ByRef m As Memory)

    Public Event SliceAdded(ByVal slc As Slice)

    Public Event SliceRemoved(ByVal slc As Slice)

    ''' <summary>
    ''' Raised from the timer tick when the band of the transmit slice changes. The args carry the
    ''' slice letter and the new band.
    ''' </summary>
    Public Event TransmitSliceBandChanged(sender As Object, ByRef e As TransmitSliceBandChangedEventArgs)

    ''' <summary>
    ''' Public, so callers can also push a band change through the same event.
    ''' </summary>
    Public Sub OnTransmitSliceBandChanged(Slice As String, Band As String)

        RaiseEvent TransmitSliceBandChanged(Me, New TransmitSliceBandChangedEventArgs With {.Slice = Slice, .Band = Band})

    End Sub

    ''' <summary>
    ''' Raised for every condition that ends the session: no radio found or selected, a failed
    ''' connect, a version timeout, a failed bind or a lost connection.
    ''' </summary>
    Public Event FatalError As EventHandler(Of FatalErrorEventArgs)
    Protected Overridable Sub OnFatalError(e As FatalErrorEventArgs)
        RaiseEvent FatalError(Me, e)
    End Sub

    ''' <summary>
    ''' Performs discovery, selection, connection and binding in that order. Each failing step
    ''' raises FatalError, closes the form and returns before the timer is started.
    ''' </summary>
    Public Sub New(strName As String, strVersion As String, imgLogo As Image, Optional strSerialNumber As String = "", Optional boolAutoConnect As Boolean = False, Optional boolBindToClient As Boolean = True, Optional intTimeOut As Int32 = 15)

        MyBase.New()

        InitializeComponent()

        API.ProgramName = strName

        ' The API must be initialised before the RadioAdded and RadioRemoved handlers are attached
        ' and before RadioList is polled.
        API.Init()
        API.IsGUI = False

        AddHandler API.RadioAdded, AddressOf API_RadioAdded
        AddHandler API.RadioRemoved, AddressOf API_RadioRemoved

        AutoConnect = boolAutoConnect

        BindingRequired = boolBindToClient

        SerialNumber = strSerialNumber
        TimeOut = intTimeOut

        FormatConnectPanel(imgLogo, strName, strVersion)
        'Connect needs to be visible if autoconnect is false
        btnConnect.Visible = Not AutoConnect

        ' Puts the program name into the "<name>" placeholder of the no-radios text.
        lblNoRadiosText2.Text = Replace(lblNoRadiosText2.Text, "<name>", strName)

        '-----------------------------------------------------
        'BINDING
        '-----------------------------------------------------
        Dim Loop1 As Boolean = False

        ' Each pass waits up to TimeOut seconds for discovery. Retry runs another pass; Cancel, or
        ' any other dialog result such as Abort from the Close button, leaves the loop.
        Do
            Dim TimeOutTime As Date
            Loop1 = False

            '--------------------------------
            'WAIT for a while to find a radio
            '--------------------------------
            TimeOutTime = DateAdd(DateInterval.Second, TimeOut, Now)

            'set timeout time 

            While (API.RadioList.Count = 0) And (Now < TimeOutTime)
                ' Pumping messages lets the API's radio-added handling fill RadioList during the
                ' wait.
                System.Windows.Forms.Application.DoEvents()
            End While

            '-----------------------------------------------------------------------------
            'then either get the list of radios or exit in the case of timeout
            '-----------------------------------------------------------------------------
            If (API.RadioList.Count = 0) Then

                'display radio dialog
                '--------------------------------------------------
                DisplayMode = enumDisplayMode.NoRadios

                ' ShowDialog returns once a button handler sets DialogResult or hides the form,
                ' and that result picks the branch below.
                Me.ShowDialog()

                'if RETRY then CONTINUE
                '--------------------------------------------------
                Select Case Me.DialogResult

                    ' Cancel reports no radios and ends the loop.
                    Case DialogResult.Cancel
                        Dim e As New FatalErrorEventArgs

                        e.Message = "No radios found!"

                        RaiseEvent FatalError(Me, e)

                    ' Retry repeats the discovery wait.
                    Case DialogResult.Retry
                        Loop1 = True
                End Select

            Else

                '------------------------------
                'ALL is GOOD so get THE RADIO
                '------------------------------
                Loop1 = False

            End If

        Loop While (Loop1 = True)


        'the done button was selected
        '------------------------------------------------------
        SelectedRadio = -1  'nothing selected yet

        'get the index of the radio with matching serial number from list of radios

        '----------------------------
        'if SERIAL NUMBER was SPECIFIED
        '----------------------------
        If Not String.IsNullOrEmpty(SerialNumber) Then

            '-------------------------------------------------

            'select the radio based on serial number supplied
            If Not FindRadio(SerialNumber, SelectedRadio) Then
                ' When no radio with that serial appears within TimeOut seconds, the no-radios
                ' panel is shown, and its result is checked just below.
                DisplayMode = enumDisplayMode.NoRadios
                Me.ShowDialog()
            End If

            '------------------------------
            '--  if autoconnect is on 
            '--  then connect to first listed radio
            '-------------------------------------------------------
        ElseIf AutoConnect Then
            ' AutoConnect takes the first radio in API.RadioList without asking.
            SelectedRadio = 0

        Else
            '--------------------------------------------------------
            'dialog form
            GetListOfRadios(ListOfRadios)
            ' Fills the list box so the user can pick. The list box handlers write SelectedRadio.
            lstRadios.Items.AddRange(ListOfRadios.ToArray)

            DisplayMode = enumDisplayMode.Connect
            Me.ShowDialog()

        End If

        ' Stops here when nothing was picked or the dialog was cancelled.
        If (Me.SelectedRadio = -1) OrElse (Me.DialogResult = DialogResult.Cancel) Then
            Dim e As New FatalErrorEventArgs
            e.Message = "No radios selected!"

            RaiseEvent FatalError(Me, e)

            Me.Close()

            Exit Sub

        End If

        ' ErrMsg is passed ByRef through each step below, so the FatalError message carries the
        ' reason from whichever step failed.
        Dim ErrMsg As String = ""

        'connect to radio and add objects to collections  
        If Not ConnectToRadio(SelectedRadio, ErrMsg) Then
            Dim e As New FatalErrorEventArgs
            e.Message = ErrMsg

            RaiseEvent FatalError(Me, e)

            Me.Close()

            Exit Sub
        End If

        'BIND the client to the CURRENT RADIO
        If BindingRequired Then

            'Wait for version text to become available.  If it does not arrive in 10 seconds leave with error.

            Dim TimeOutTime As Date
            ' The version comes from the radio only after connecting, so the code waits up to 10
            ' seconds for CurrentVersion to parse one.
            TimeOutTime = DateAdd(DateInterval.Second, 10, Now)

            ' CurrentVersion returns Nothing until the version text is present, and DoEvents lets
            ' it arrive.
            While ((IsNothing(CurrentVersion(ErrMsg))) And (Now < TimeOutTime))
                Application.DoEvents()
            End While

            If (IsNothing(CurrentVersion(ErrMsg))) Then

                Dim e As New FatalErrorEventArgs
                e.Message = ErrMsg

                RaiseEvent FatalError(Me, e)

                Me.Close()

                Exit Sub

            End If


            ' Binding is attempted only for version 2.7.6 or later. Older radios connect without a
            ' bound client.
            If CanBindToClient() Then

                If Not BindToClient(ErrMsg) Then

                    Dim e As New FatalErrorEventArgs
                    e.Message = ErrMsg

                    RaiseEvent FatalError(Me, e)

                    Me.Close()

                    Exit Sub
                End If

            End If

        End If

        ' Ticks every 100 ms. Nothing is monitored until this point.
        tmrSSDR.Interval = 100

        tmrSSDR.Enabled = True

    End Sub

    Private Enum enumDisplayMode
        Connect
        NoRadios
    End Enum

    ''' <summary>
    ''' Sizes the form to the chosen panel, moves that panel to the corner and shows it alone.
    ''' </summary>
    Private WriteOnly Property DisplayMode As enumDisplayMode
        Set(value As enumDisplayMode)
            Select Case value

                Case enumDisplayMode.Connect
                    Me.ClientSize = Me.pnlConnect.Size
                    Me.pnlConnect.Location = New Point(0, 0)
                    Me.pnlConnect.Visible = True
                    Me.pnlNoRadios.Visible = False

                Case enumDisplayMode.NoRadios
                    Me.ClientSize = Me.pnlNoRadios.Size
                    Me.pnlNoRadios.Location = New Point(0, 0)
                    Me.pnlConnect.Visible = False
                    Me.pnlNoRadios.Visible = True

                Case Else

                    Dim e As New FatalErrorEventArgs
                    e.Message = "Invalid display mode!"
                    RaiseEvent FatalError(Me, e)
                    Me.Close()


            End Select


        End Set
    End Property

#Region " Radio objects events "

    ''' <summary>
    ''' Rebuilds the display strings and flags the change for the timer tick to redraw.
    ''' </summary>
    Public Sub API_RadioAdded()

        'refresh the list of radios
        GetListOfRadios(ListOfRadios)

        RadioListChanged = True

    End Sub

    Public Sub API_RadioRemoved()

        'refresh the list of radios
        GetListOfRadios(ListOfRadios)

        RadioListChanged = True

    End Sub

    ''' <summary>
    ''' Sets the CharacterSent flag and forwards the index to this class's own CharSent event.
    ''' </summary>
    Public Sub CWX_CharSent(i As Integer) Handles CurrentCWX.CharSent

        CharacterSent = True

        RaiseEvent CharSent(i)


    End Sub

    Public Sub RADIO_MemoryAdded(m As Memory) Handles CurrentRadio.MemoryAdded


        RaiseEvent MemoryAdded(m)


    End Sub

    ''' <summary>
    ''' The flag lets the RemoveMemory wait loops see that the radio confirmed a removal.
    ''' </summary>
    Public Sub RADIO_MemoryRemoved(m As Memory) Handles CurrentRadio.MemoryRemoved

        _memoryremoved = True

        RaiseEvent MemoryRemoved(m)

    End Sub

    ''' <summary>
    ''' Flags the slice list as changed so callers polling ListOfSlicesChanged re-read ListOfSlices.
    ''' </summary>
    Public Sub RADIO_SliceAdded(slc As Slice) Handles CurrentRadio.SliceAdded

        ListOfSlicesChanged = True

        RaiseEvent SliceAdded(slc)


    End Sub

    Public Sub RADIO_SliceRemoved(slc As Slice) Handles CurrentRadio.SliceRemoved

        ListOfSlicesChanged = True

        RaiseEvent SliceRemoved(slc)


    End Sub

    ''' <summary>
    ''' Samples are kept only while transmitting, so receive-time readings never enter the SWR
    ''' average.
    ''' </summary>
    Public Sub RADIO_SWRDataReady(ByVal lclSWR As Single) Handles CurrentRadio.SWRDataReady '180110

        'only record meter values in MOX mode
        If (CurrentRadio.Mox) Then
            SWR = lclSWR
        End If


    End Sub

    Public Sub RADIO_PATempDataReady(ByVal lclTemp As Single) Handles CurrentRadio.PATempDataReady '180110
        Temperature = lclTemp

    End Sub

    Public Sub RADIO_VoltsDataReady(ByVal lclVolts As Single) Handles CurrentRadio.VoltsDataReady '180110

        Dim ErrMsg As String = ""

        ' Readings from versions before 1.11.1 are divided by four, so 54.8 becomes 13.7. If no
        ' version can be read, CurrentVersion returns Nothing, which counts as version 0.0, so the
        ' division is applied then too.
        If (If(CurrentVersion(ErrMsg), New Version()) < New Version("1.11.1")) Then

            Volts = lclVolts / 4

        Else
            Volts = lclVolts

        End If

    End Sub

    ''' <summary>
    ''' Fires only for CurrentSlice, the slice picked by SelectSlice.
    ''' </summary>
    Public Sub SLICE_SMeterDataReady(ByVal lclSMeter As Single) Handles CurrentSlice.SMeterDataReady

        SMeter = lclSMeter

    End Sub

#End Region

#Region " Form GUI and events "

    ''' <summary>
    ''' Ends the modal dialog with Cancel, which every caller treats as fatal.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form ends ShowDialog, here with Abort.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        'Assign ABORT
        Me.DialogResult = Windows.Forms.DialogResult.Abort

    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is highlighted, and the callers treat -1 as no selection.
    ''' </summary>
    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click

        'assign selected radio and close form
        '------------------------------------
        SelectedRadio = lstRadios.SelectedIndex

        Me.DialogResult = DialogResult.OK

        'DO NOT close the form -- formatting is done based on the dialog return value
        Me.Hide()


    End Sub

    ''' <summary>
    ''' Ends the no-radios dialog with Retry, so the constructor runs another discovery wait.
    ''' </summary>
    Private Sub btnRetry_Click(sender As Object, e As EventArgs) Handles btnRetry.Click

        'exit NO RADIOS with RETRY return
        '----------------------------------
        Me.DialogResult = Windows.Forms.DialogResult.Retry

    End Sub

    ''' <summary>
    ''' Keeps SelectedRadio in step with the highlighted row, so pressing Enter or leaving by
    ''' keyboard still uses the current choice.
    ''' </summary>
    Private Sub lstRadios_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRadios.SelectedIndexChanged

        'assign selected radio - for keyboard operation
        '-----------------------------------------------
        SelectedRadio = lstRadios.SelectedIndex

    End Sub

#End Region

#Region " Public Vars "

    ''' <summary>
    ''' Returns -1 when no radio is connected or no slice is active.
    ''' </summary>
    Public ReadOnly Property ActiveSliceIndex() As Int32
        Get

            Dim Index As Int32 = -1

            If Not IsNothing(CurrentRadio) AndAlso CurrentRadio.Connected AndAlso (Not IsNothing(CurrentRadio.ActiveSlice)) Then
                Index = CurrentRadio.ActiveSlice.Index

            End If

            'either fail with index = -1 or return the index of the ACTIVE SLICE
            Return Index

        End Get
    End Property

    ''' <summary>
    ''' Letter of the active slice, for example "B" for index 1, or "?" when there is none.
    ''' </summary>
    Public ReadOnly Property ActiveSliceName() As Char
        Get

            Dim SliceName As Char = "?"c


            If Not IsNothing(CurrentRadio) AndAlso CurrentRadio.Connected AndAlso (Not IsNothing(CurrentRadio.ActiveSlice)) Then
                SliceName = Chr(CurrentRadio.ActiveSlice.Index + 65)
            End If

            'either fail with "?" or return the name of the ACTIVE SLICE
            Return SliceName

        End Get
    End Property

#End Region

#Region " Public Functions and Events "

    ''' <summary>
    ''' Creates a memory on the radio and waits up to 5 seconds for the radio to assign it an index.
    ''' It then hands back the radio's own memory object with that index.
    ''' </summary>
    Public Function AddMemory(ByRef mem As Memory, Optional ByRef ErrMsg As String = "") As Boolean

        Try
            Dim NewMemory As New Memory(CurrentRadio, 0)
            Dim tt As Date

            ' While the index is still -1 the radio has not answered, and DoEvents lets that reply
            ' be processed.
            tt = DateAdd(DateInterval.Second, 5, Now)

            'wait for the memory object to be creted 
            While (NewMemory.Index = -1) And (Now < tt)

                Application.DoEvents()


            End While

            ' On timeout the catch sets mem to Nothing and returns False with the message.
            If (NewMemory.Index = -1) Then Throw New ApplicationException("TIMEOUT ERROR:  AddMemory function timed out!")

            'then assign memory object 
            mem = CurrentRadio.FindMemoryByIndex(NewMemory.Index)


            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            mem = Nothing
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Each GUI client gets up to 10 seconds to report a ClientID, and the first whose Program
    ''' starts with "SmartSDR" is bound. If no client matches, it returns True without binding.
    ''' </summary>
    Public Function BindToClient(Optional ByRef ErrMsg As String = "") As Boolean

        Try

            'wait for the SMARTSDR client to register itself

            'connected clients are obtained from the CurrentRadio Property
            For Each Client In CurrentRadio.GuiClients

                ' Each client gets its own 10-second window, so the total wait grows with the
                ' number of clients.
                Dim tt = DateAdd(DateInterval.Second, 10, Now)

                While (IsNothing(Client.ClientID) And (Now < tt))
                    Application.DoEvents()
                End While

                ' A client still without an ID aborts the whole bind. The catch then clears
                ' MyClient and the radio's BoundClientID.
                If (IsNothing(Client.ClientID)) Then
                    Throw New ApplicationException("ClientID Is null.")
                End If

                ' Stops at the first match, so a later SmartSDR client is never bound.
                If Client.Program.StartsWith("SmartSDR") Then
                    MyClient = Client
                    CurrentRadio.BoundClientID = MyClient.ClientID
                    Exit For
                End If

            Next

            ' The timer tick retries the bind on later ticks while BoundClientID is still Nothing.
            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            MyClient = Nothing
            CurrentRadio.BoundClientID = Nothing

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Callers check that CurrentVersion returned a version before calling this. For example,
    ''' "SmartSDR=2.7.6" allows binding and 2.4.9 does not.
    ''' </summary>
    Public Function CanBindToClient() As Boolean

        Dim ErrMsg As String = ""

        Return CurrentVersion(ErrMsg) >= New Version(2, 7, 6)

    End Function

    ''' <summary>
    ''' Returns True during a connection attempt or when connected. It returns False when there is
    ''' no radio or the radio has dropped, and clears CurrentRadio in the dropped case.
    ''' </summary>
    Public Function CheckRadioConnection(Optional ByRef strMsg As String = "") As Boolean

        Try

            ' Reported as healthy so callers do not act on a radio that is still being connected.
            If ConnectionInProgress = True Then

                strMsg = "Connection In progress."

                Return True


            ElseIf IsNothing(CurrentRadio) Then

                strMsg = "No current radio!"   '171116

                Return False

            ElseIf Not CurrentRadio.Connected = True Then
                'the radio is no longer connected ... clear radio and slice objects

                CurrentRadio = Nothing         '171116
                ' Clearing CurrentRadio sends the next tick down the recovery path that uses
                ' ConnectedRadio.
                strMsg = "Radio Not connected!"   '171116
                Return False

            Else
                strMsg = "RADIO:  " & CurrentRadio.Serial
                Return True

            End If


        Catch ex As Exception

            strMsg = "Error checking radio connection -- " & ex.Message

            Return False

        End Try


    End Function

    ''' <summary>
    ''' Collects every index first and then removes by index, so the removals work from a fixed
    ''' snapshot instead of the live MemoryList.
    ''' </summary>
    Public Function ClearMemories(Optional ByRef ErrMsg As String = "") As Boolean

        Try

            Dim MemoryIndexes As New ArrayList

            For Each mem As Memory In CurrentRadio.MemoryList

                MemoryIndexes.Add(mem.Index)

            Next

            ' Removal is requested without waiting for the MemoryRemoved confirmation that
            ' RemoveMemory waits on.
            For Each Index In MemoryIndexes

                CurrentRadio.FindMemoryByIndex(Index).Remove()

            Next

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            Return False

        End Try

    End Function

    Public Function ClientIsRunning() As Boolean

        For Each P As Process In Process.GetProcesses

            ' Like matches any process name beginning with "SmartSDR". A process that ends while
            ' the list is read has no name left to read.
            Try
                If P.ProcessName Like "SmartSDR*" Then Return True
            Catch ex As InvalidOperationException
            End Try

        Next

        Return False


    End Function

    ''' <summary>
    ''' SelectRadio sets CurrentRadio and then Connect opens the session. Either failure returns
    ''' False with its message in ErrMsg.
    ''' </summary>
    Public Function ConnectToRadio(Index As Int32, Optional ByRef ErrMsg As String = "") As Boolean

        ' The function name holds the return value, so the flag reset at the end runs on both the
        ' success and the failure path.
        ConnectToRadio = False

        'enable connection progress flag to pause timer events during connection
        ConnectionInProgress = True

        Try

            'select the specifed radio and get the serial number
            If Not SelectRadio(Index, ErrMsg) Then Throw New Exception(ErrMsg)

            'connect to the radio
            If Not CurrentRadio.Connect Then Throw New Exception("Connection failed.")


            ConnectToRadio = True

        Catch ex As Exception

            ErrMsg = ex.Message

            ConnectToRadio = False

        End Try

        'turn off connection in progress and leave
        ConnectionInProgress = False

    End Function

    ''' <summary>
    ''' Finds the element of the radio's version text that starts with "SmartSDR" and parses what
    ''' follows "=". It returns Nothing with ErrMsg set when there is no radio, no such element or a
    ''' value that will not parse.
    ''' </summary>
    Public Function CurrentVersion(Optional ByRef ErrMsg As String = "") As Version
        Try

            If IsNothing(CurrentRadio) OrElse Not CurrentRadio.Connected Then Throw New ApplicationException("ERROR:  No Radio Connected.")

            'version values are reported in an array with # as a seperator
            Dim versions() As String = Split(CurrentRadio.Versions, "#")

            ' Elements are separated by "#", for example "SmartSDR=1.8.9" gives version 1.8.9.
            For i As Int32 = 0 To versions.Length - 1

                If versions(i) Like "SmartSDR*" Then

                    'smartsdr version element is reported like:  SmartSDR=1.8.9
                    Dim ver As String() = Split(versions(i), "=")

                    ' An element with no "=" has no value to parse.
                    If ver.Length < 2 Then Throw New ApplicationException("ERROR:  Invalid Version String.")

                    Return New Version(ver(1))

                End If

            Next

            'if we drop through here than there is no version data
            ErrMsg = "ERROR:  No version data found."

            ' Reached when no element starts with "SmartSDR", for example before the version text
            ' has arrived after connecting.
            Return Nothing

        Catch ex As Exception

            ErrMsg = ex.Message

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' The CWX members below pass straight to CurrentCWX, so each needs SelectRadio to have run.
    ''' </summary>
    Public Function CWX_GetMacro(intIndex As Int32, ByRef strMacro As String) As Boolean

        Return CurrentCWX.GetMacro(intIndex, strMacro)


    End Function

    Public Function CWX_GetTXFrequency(intIndex As Int32, ByRef strMacro As String) As Double

        Return CurrentCWX.getTXFrequency


    End Function

    ''' <summary>
    ''' Returns whatever CWX.Send returns for the queued text.
    ''' </summary>
    Public Function CWX_Send(strText As String) As Int32

        Return CurrentCWX.Send(strText)

    End Function

    ''' <summary>
    ''' Same as above, with the block value passed on to CWX.Send.
    ''' </summary>
    Public Function CWX_Send(strText As String, block As Int32) As Int32

        Return CurrentCWX.Send(strText, block)

    End Function

    Public Function CWX_SendMacro(intIndex As Int32) As Int32


        Return CurrentCWX.SendMacro(intIndex)


    End Function

    Public Function CWX_SetMacro(intIndex As Int32, strMacro As String) As Boolean

        Return CurrentCWX.SetMacro(intIndex, strMacro)

    End Function

    ''' <summary>
    ''' Frequencies are in MHz and each range includes its ends, so 14.074 gives "20m" and 7.3 gives
    ''' "40m". The first matching case wins, so 10.0, which lies outside 10.1 to 10.15, gives "WWV",
    ''' and a value such as 0 gives "GEN".
    ''' </summary>
    Public Function FrequencyToBand(Frequency As Double) As String

        Select Case Frequency

            Case 0.1357 To 0.1378
                Return "2200m"
            Case 0.472 To 0.479
                Return "630m"
            Case 1.8 To 2.0
                Return "160m"
            Case 3.5 To 4.0
                Return "80m"
            Case 5.248 To 5.45
                Return "60m"
            Case 7.0 To 7.3
                Return "40m"
            Case 10.1 To 10.15
                Return "30m"
            Case 14.0 To 14.35
                Return "20m"
            Case 18.068 To 18.168
                Return "17m"
            Case 21.0 To 21.45
                Return "15m"
            Case 24.89 To 24.99
                Return "12m"
            Case 28.0 To 29.7
                Return "10m"
            Case 50 To 54
                Return "6m"
            Case 69.9 To 70.5
                Return "4m"
            Case 144 To 148
                Return "2m"
            ' These exact values fall outside every band range above, so they reach this case. For
            ' example 5.0 is below the 5.248 start of 60m.
            Case 2.5, 5, 10, 15, 20
                Return "WWV"
            Case Else
                Return "GEN"

        End Select


    End Function

    ''' <summary>
    ''' Fills TXslice and Band from the radio's TransmitSlice. Any failure, including no radio,
    ''' returns False with TXslice Nothing and Band "".
    ''' </summary>
    Public Function GetTXSlice(ByRef TXslice As Slice, ByRef Band As String, Optional ByRef ErrMsg As String = "") As Boolean

        Try

            If CurrentRadio.SliceList.Count = 0 Then Throw New Exception("No slices found!" & vbNewLine & "Add a slice receiver on the SmartSDR client.")

            TXslice = CurrentRadio.TransmitSlice

            If IsNothing(TXslice) Then Throw New Exception("No transmit slice found!" & vbNewLine & "Select a transmit slice on the SmartSDR client.")


            Band = FrequencyToBand(TXslice.Freq)

            Return True

        Catch ex As Exception

            TXslice = Nothing
            Band = ""
            ErrMsg = ex.Message

            Return False


        End Try

    End Function

    ''' <summary>
    ''' Returns the radio's active slice, or False with a message when none is active.
    ''' </summary>
    Public Function GetActiveSlice(ByRef ActiveSlice As Slice, Optional ByRef ErrMsg As String = "") As Boolean

        Try

            If IsNothing(CurrentRadio.ActiveSlice) Then Throw New Exception("No active slice found!" & vbNewLine & "Select a slice on the SmartSDR client.")

            ActiveSlice = CurrentRadio.ActiveSlice

            Return True

        Catch ex As Exception

            ActiveSlice = Nothing

            ErrMsg = ex.Message

            Return False


        End Try

    End Function

    ''' <summary>
    ''' Only the DOWN and UP strings map to their directions. Any other string, including an empty
    ''' one, maps to Simplex.
    ''' </summary>
    Public Shared Function OffsetDirectionFromString(Direction As String) As Flex.Smoothlake.FlexLib.FMTXOffsetDirection

        Select Case Direction

            Case OFFSET_DOWN
                Return Flex.Smoothlake.FlexLib.FMTXOffsetDirection.Down
            Case OFFSET_UP
                Return Flex.Smoothlake.FlexLib.FMTXOffsetDirection.Up
            Case Else
                Return Flex.Smoothlake.FlexLib.FMTXOffsetDirection.Simplex

        End Select

    End Function

    ''' <summary>
    ''' Any direction other than Down or Up gives the SIMPLEX string.
    ''' </summary>
    Public Shared Function OffsetDirectionToString(Direction As Flex.Smoothlake.FlexLib.FMTXOffsetDirection) As String

        Select Case Direction

            Case Flex.Smoothlake.FlexLib.FMTXOffsetDirection.Down
                Return OFFSET_DOWN
            Case Flex.Smoothlake.FlexLib.FMTXOffsetDirection.Up
                Return OFFSET_UP
            Case Else
                Return OFFSET_SIMPLEX

        End Select

    End Function

    ''' <summary>
    ''' Asks the radio to remove the memory, then waits up to 1 second for the MemoryRemoved handler
    ''' to set the flag.
    ''' </summary>
    Public Function RemoveMemory(ByRef mem As Memory, Optional ByRef ErrMsg As String = "") As Boolean
        Try

            mem.Remove()

            Dim tt As Date

            tt = DateAdd(DateInterval.Second, 1, Now)

            ' Any MemoryRemoved event from CurrentRadio sets the flag, not only the one for this
            ' memory.
            Do

                Application.DoEvents()

            Loop Until (_memoryremoved Or (Now > tt))

            If (_memoryremoved = False) Then Throw New ApplicationException("TIMEOUT ERROR:  RemoveMemory function timed out!")

            ' Cleared on both paths so the next removal starts from False.
            _memoryremoved = False

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            _memoryremoved = False

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Here i is a position in the radio's MemoryList, not a Memory.Index. The wait is the same as
    ''' in the overload above.
    ''' </summary>
    Public Function RemoveMemory(ByRef i As Int32, Optional ByRef ErrMsg As String = "") As Boolean
        Try

            CurrentRadio.MemoryList(i).Remove()

            Dim tt As Date

            tt = DateAdd(DateInterval.Second, 1, Now)

            Do

                Application.DoEvents()

            Loop Until (_memoryremoved Or (Now > tt))

            If (_memoryremoved = False) Then Throw New ApplicationException("TIMEOUT ERROR:  RemoveMemory function timed out!")

            _memoryremoved = False

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            _memoryremoved = False

            Return False

        End Try

    End Function

    Public Function SelectRadio(Index As Int32, Optional ByRef ErrMsg As String = "") As Boolean

        Try

            ' ConnectedRadioIndex, ConnectedRadio and CurrentCWX are set before any connection;
            ' ConnectToRadio connects afterwards. A bad index throws here and comes back as ErrMsg.
            CurrentRadio = API.RadioList(Index)
            ConnectedRadioIndex = Index
            ConnectedRadio = CurrentRadio
            CurrentCWX = CurrentRadio.GetCWX

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Matches the letter against each slice's Index, for example "C" matches index 2. It sets
    ''' CurrentSlice and its panadapter, so the S-meter handler follows the new slice.
    ''' </summary>
    Public Function SelectSlice(strSlice As Char, Optional ByRef ErrMsg As String = "") As Boolean

        Try

            If IsNothing(CurrentRadio) Then Throw New Exception("No radio selected!")

            Dim Msg As String = ""

            ' If the radio has dropped, this clears CurrentRadio, the slice lookup below then
            ' throws, and the catch returns False.
            CheckRadioConnection(Msg)

            If IsNothing(strSlice) Then Throw New Exception("No slice specified!")

            If Not CurrentRadio.SliceList.Count > 0 Then Throw New Exception("No slices foundd!")


            For Each slc As Slice In CurrentRadio.SliceList

                If strSlice = Chr(slc.Index + 65) Then

                    ' Assigning the WithEvents field moves the SMeterDataReady handler to this
                    ' slice.
                    CurrentSlice = slc
                    CurrentPanadapter = CurrentSlice.Panadapter

                    Return True

                End If

            Next

            ErrMsg = "Slice '" & strSlice & "' not found!"

            Return False

        Catch ex As Exception

            CurrentSlice = Nothing
            CurrentPanadapter = Nothing
            ErrMsg = ex.Message

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Matches by slice Index. Unlike the letter overload, it leaves CurrentPanadapter unchanged.
    ''' </summary>
    Public Function SelectSlice(intSlice As Int32, Optional ByRef ErrMsg As String = "") As Boolean

        Try

            If IsNothing(CurrentRadio) Then Throw New Exception("No radio selected!")

            Dim Msg As String = ""

            CheckRadioConnection(Msg)

            If IsNothing(intSlice) Then Throw New Exception("No slice specified!")

            If Not CurrentRadio.SliceList.Count > 0 Then Throw New Exception("No slices foundd!")


            For Each slc As Slice In CurrentRadio.SliceList

                If intSlice = slc.Index Then

                    CurrentSlice = slc

                    Return True

                End If

            Next

            ErrMsg = "Slice '" & intSlice.ToString & "' not found!"

            Return False

        Catch ex As Exception

            CurrentSlice = Nothing
            ErrMsg = ex.Message

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Finds the radio memory with the given index and copies the listed fields from _mem onto it
    ''' one by one. Any exception on the way comes back as ErrMsg.
    ''' </summary>
    Public Function SetMemoryProperties(_index As Int32, _mem As Memory, Optional ByRef ErrMsg As String = "") As Boolean
        Try

            Dim NewMemory As New Memory(CurrentRadio, 0)

            'then assign memory object 
            Dim mem = CurrentRadio.FindMemoryByIndex(_index)

            ' Each assignment is made on the radio's memory object, in the order listed.
            mem.Owner = _mem.Owner                    '1102018k
            mem.Group = _mem.Group                    '1102018k
            mem.Freq = _mem.Freq
            mem.Name = _mem.Name
            mem.Mode = _mem.Mode
            mem.Step = _mem.Step
            mem.OffsetDirection = _mem.OffsetDirection
            mem.RepeaterOffset = _mem.RepeaterOffset
            mem.ToneMode = _mem.ToneMode
            mem.ToneValue = _mem.ToneValue
            mem.RXFilterLow = _mem.RXFilterLow
            mem.RXFilterHigh = _mem.RXFilterHigh
            mem.SquelchOn = _mem.SquelchOn
            mem.SquelchLevel = _mem.SquelchLevel
            mem.RTTYMark = _mem.RTTYMark
            mem.RTTYShift = _mem.RTTYShift
            mem.DIGLOffset = _mem.DIGLOffset
            mem.DIGUOffset = _mem.DIGUOffset

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Only the CTCSS_TX string maps to tone transmit. Every other string maps to Off.
    ''' </summary>
    Public Shared Function ToneModeFromString(Mode As String) As Flex.Smoothlake.FlexLib.FMToneMode

        Select Case Mode

            Case TONE_TX
                Return Flex.Smoothlake.FlexLib.FMToneMode.CTCSS_TX
            Case Else
                Return Flex.Smoothlake.FlexLib.FMToneMode.Off

        End Select

    End Function

    ''' <summary>
    ''' Any mode other than CTCSS_TX gives the OFF string.
    ''' </summary>
    Public Shared Function ToneModeToString(Mode As Flex.Smoothlake.FlexLib.FMToneMode) As String

        Select Case Mode

            Case Flex.Smoothlake.FlexLib.FMToneMode.CTCSS_TX
                Return TONE_TX
            Case Else
                Return TONE_OFF

        End Select

    End Function

#End Region

#Region " Public Subs "

    ''' <summary>
    ''' Both subs pass straight to CurrentCWX.
    ''' </summary>
    Public Sub CWX_ClearBuffer()

        CurrentCWX.ClearBuffer()

    End Sub

    Public Sub CWX_Erase(NrChar As Int32)

        CurrentCWX.Erase(NrChar)


    End Sub


#End Region

#Region " Private Functions and Subs "


    ''' <summary>
    ''' Polls API.RadioList for up to TimeOut seconds for a radio whose Serial equals strSerNr,
    ''' leaving Index at its position or -1.
    ''' </summary>
    Private Function FindRadio(strSerNr As String, ByRef Index As Int32) As Boolean

        Dim ListOfRadios As List(Of Radio)
        Dim tt As Date

        ListOfRadios = New List(Of Radio)

        'Return the index of the radio based on serial number

        Index = -1

        'set timeout time 
        tt = DateAdd(DateInterval.Second, TimeOut, Now
                     )

        ' DoEvents lets newly discovered radios join API.RadioList between lookups.
        While (Index = -1) And (Now < tt)
            'get the list of radios

            If Not (API.RadioList.Count = 0) Then Index = API.RadioList.FindIndex(Function(x) x.Serial = strSerNr)

            'don't forget that the radio list is updated by AddRadio and Removeradio events
            System.Windows.Forms.Application.DoEvents()

        End While


        'return true if index <> -1
        Return Index >= 0

    End Function

    ''' <summary>
    ''' Scales the logo to 100 pixels high with its aspect ratio kept, then lays out the title and
    ''' version panels to its right.
    ''' </summary>
    Private Sub FormatConnectPanel(ProgramLogo As Image, ProgramName As String, ProgramVersion As String)
        Dim ImgHeight As Integer
        Dim ImgWidth As Integer
        Dim x As Integer
        Dim y As Integer


        'size the logo to 100h and maintain the aspect ratio of the image
        '----------------------------------------------------------------

        ImgHeight = ProgramLogo.Height
        ImgWidth = ProgramLogo.Width

        ' For a 200 × 50 logo, x = CInt(200 × (100 / 50)) = 400, giving a 400 × 100 picture.
        y = 100
        x = CInt(ImgWidth * (y / ImgHeight))

        picLogo.Size = New Size(x, y)
        picLogo.Location = New Point(16, 16)
        picLogo.Image = ProgramLogo

        'format title panel and program name
        pnlTitle.Location = New Point(picLogo.Right + 6, 16)
        ' The title panel fills the rest of the connect panel, less a 16-pixel right margin.
        pnlTitle.Width = pnlConnect.ClientSize.Width - pnlTitle.Left - 16
        lblTitle.Width = pnlTitle.Width - 12
        lblTitle.Text = ProgramName

        'format version panel and version information
        pnlVersion.Location = New Point(picLogo.Right + 6, 80)
        pnlVersion.Width = pnlConnect.Width - pnlVersion.Left - 16
        lblVersion.Width = pnlVersion.Width - 12
        lblVersion.Text = ProgramVersion


    End Sub

    Private Sub FormatDisplay(Mode As enumDisplayMode)

        Select Case Mode

            Case enumDisplayMode.Connect

                '-------------------------------------------------------
                Me.ClientSize = pnlConnect.Size
                pnlConnect.Visible = True
                pnlNoRadios.Visible = False

                Me.AcceptButton = btnConnect

            Case enumDisplayMode.NoRadios

                Me.ClientSize = pnlConnect.Size
                pnlConnect.Visible = True
                pnlNoRadios.Visible = False

                Me.AcceptButton = btnClose

        End Select

    End Sub

    ''' <summary>
    ''' Clears the list before refilling it, so repeated calls from the radio events never duplicate
    ''' entries.
    ''' </summary>
    Private Function GetListOfRadios(ByRef strList As ArrayList, Optional ByRef ErrMsg As String = "") As Boolean

        Try
            '--------------------------------------------------------
            'clear the list then iterate through the radio list
            'obtaining model, callsign, nickname and serial numbers

            strList.Clear()

            For Each Radio As Radio In API.RadioList

                strList.Add(Radio.Model & " - " & Radio.Callsign & " - " & Radio.Nickname & " - s/n: " & Radio.Serial)

            Next

            Return True

        Catch ex As Exception

            ErrMsg = ex.Message
            Return False

        End Try
    End Function

    Private Function ParseVersion(_version As String) As Version

        Dim VerStr As String = ""

        For i As Integer = 1 To _version.Length
            Dim Character As String = Mid(_version, i, 1)
            'make sure Character we are processing is numeric or has decimal (character .)
            If IsNumeric(Character) Or Character = "." Then VerStr = VerStr + Character
        Next

        'parse version string to get individual numbers on smartSDR API
        Return New Version(VerStr)


    End Function

    Private Function VersionToInteger(_ver As Version) As Integer

        Return 10000 * _ver.Major + 100 * _ver.Minor + _ver.Build

    End Function

#End Region


#Region " Timer events "

    ''' <summary>
    ''' Each tick restores the radio after a dropped connection, retries Connect for up to TimeOut
    ''' seconds, binds or unbinds the GUI client, and reports transmit band changes.
    ''' </summary>
    Private Sub tmrSSDR_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSSDR.Tick

        ' The timer is turned off first so no new tick starts while this one waits in DoEvents,
        ' ShowDialog or the reconnect loop. Each Exit Sub after a fatal error leaves it off.
        Dim ErrMsg As String

        'turn off the event timer
        tmrSSDR.Enabled = False

        'if radio list changed then update the display
        If RadioListChanged And Me.Visible Then
            ' Redraws only when the form is showing, so the radio list in the dialog reflects
            ' added or removed radios.
            Me.Refresh()
            RadioListChanged = False
        End If

        'determine if the current radio is disconnected
        If Not ConnectionInProgress Then

            'if CurrentRadio is disconnected then check to see if we have lost connection
            '----------------------------------------------------------------------------
            If IsNothing(CurrentRadio) Then

                'make certain that there is a radio selected for connection - 171116
                If (ConnectedRadioIndex = -1) Then

                    'format display for a radio to be selected
                    ErrMsg = ""
                    ' No radio was ever selected, so the connect dialog is shown from inside the
                    ' tick.
                    GetListOfRadios(ListOfRadios, ErrMsg)
                    lstRadios.Items.AddRange(ListOfRadios.ToArray)
                    DisplayMode = enumDisplayMode.Connect

                    ' The tick stays paused while this modal dialog is open, because the timer is
                    ' already off.
                    Me.ShowDialog()

                    'if the radio selection was cancelled or if the connect action was cancelled then throw a FATAL ERROR
                    '----------------------------------------------------------------------------------------------------
                    If (Me.SelectedRadio = -1) OrElse (Me.DialogResult = DialogResult.Cancel) Then
                        Dim ex As New FatalErrorEventArgs
                        ex.Message = "No radios selected!"

                        RaiseEvent FatalError(Me, ex)

                        Me.Close()

                        Exit Sub

                    End If

                    'must have already connect to radio - use the radio object from the original connect
                    ' We still need the connected radio index incase of a cancel 
                Else
                    ' Recovers the radio object that was connected after CheckRadioConnection
                    ' cleared CurrentRadio on a disconnect.
                    CurrentRadio = ConnectedRadio
                End If

            End If


            ' When CurrentRadio came back from ConnectedRadio, it is still disconnected, so
            ' reconnection is attempted here.
            If Not CurrentRadio.Connected Then

                'if there is still a connection lost then stop the timer and throw a FATAL ERROR
                Dim TimeOutTime As Date
                ' Connect is called repeatedly until it succeeds or TimeOut seconds pass, for
                ' example 15 seconds by default.
                TimeOutTime = Now.Add(New TimeSpan(0, 0, TimeOut))
                While ((Now < TimeOutTime) And (Not CurrentRadio.Connected))
                    CurrentRadio.Connect()
                End While

                If Not CurrentRadio.Connected Then

                    tmrSSDR.Enabled = False
                    Dim ex As New FatalErrorEventArgs
                    ex.Message = "Connection To radio lost!"

                    RaiseEvent FatalError(Me, ex)

                    Me.Close()

                    Exit Sub

                End If

            End If

        End If

        'if nothing and we haven't yet connected then skip this
        If Not ConnectionInProgress AndAlso (Not IsNothing(CurrentRadio)) AndAlso (Not CurrentRadio.Connected) Then
            Dim TimeOutTime As Date
            TimeOutTime = Now.Add(New TimeSpan(0, 0, TimeOut))
            While ((Now < TimeOutTime) And (Not CurrentRadio.Connected))
                CurrentRadio.Connect()
            End While

            If Not CurrentRadio.Connected Then

                tmrSSDR.Enabled = False
                Dim ex As New FatalErrorEventArgs
                ex.Message = "Connection To radio lost!"

                RaiseEvent FatalError(Me, ex)

                Me.Close()

                Exit Sub

            End If

        End If


        'if there is a SMATSDR client running, and we are BINDABLE, and we have an active RADIO then bind to client
        '-------------------------------------------------------------------------------------

        'NEED TO WAIT FOR THE CLIENT TO RETURN BEFORE VERIFYING VERSION.
        '---------------------------------------------------------------------------------------
        If ClientIsRunning() Then

            ' Binding and band tracking run only while a SmartSDR process exists and the radio's
            ' version can be read.
            ErrMsg = ""

            If IsNothing(CurrentVersion(ErrMsg)) Then
                'nop
            Else
                ' Binds once. After BoundClientID is set, later ticks skip this until the client
                ' process is gone and the unbind below clears it.
                If CanBindToClient() AndAlso BindingRequired AndAlso (Not IsNothing(CurrentRadio)) AndAlso (IsNothing(CurrentRadio.BoundClientID)) Then
                    'BIND Client now that we are certain the CURRENT RADIO is connected and we can query the version
                    ErrMsg = ""
                    BindToClient(ErrMsg)

                End If


                ' Compares against PrevTXBand each tick, so a move from 14.2 MHz to 7.1 MHz raises
                ' one event changing "20m" to "40m".
                If (CurrentRadio.Connected And (Not IsNothing(TransmitSlice))) Then
                    'REMOTE TUNER - check for changes in transmit slice BAND

                    'see if te transmitslicecband changed
                    If (TransmitSliceBand <> PrevTXBand) Then

                        'get the new band
                        PrevTXBand = TransmitSliceBand
                        ' Passes the slice letter and the new band to the TransmitSliceBandChanged
                        ' event.
                        OnTransmitSliceBandChanged(TransmitSlice.Letter, TransmitSliceBand)

                    End If

                End If

            End If

        Else

            'UNBIND client object if binding is no longer appropriate
            '--------------------------------------------------------------------
            MyClient = Nothing
            ' With no SmartSDR process running, both the local client and the radio's binding are
            ' cleared, so a new client can be bound later.
            CurrentRadio.BoundClientID = Nothing

        End If

        'Wait for the next update cycle
        tmrSSDR.Enabled = True

    End Sub

#End Region

End Class
