Imports System.IO

''' <summary>SSDRlib's jobs, run against the stand-in radios that Harness writes.</summary>
<Collection("Program")>
Public Class SSDRlibTests
    Implements IDisposable

    ''' <summary>
    ''' Every connection made through Open is recorded here, so that Dispose can close it after the
    ''' test.
    ''' </summary>
    Private ReadOnly Links As New List(Of SSDRlib)

    ''' <summary>
    ''' The connection is built on the UI thread. An empty serial with autoConnect off opens the
    ''' choosing dialog, while autoConnect picks radio 0 (see the first test). Bind and timeOut are
    ''' passed to the constructor in the reverse of Open's order.
    ''' </summary>
    Private Function Open(serial As String, Optional autoConnect As Boolean = False, Optional timeOut As Integer = 5, Optional bind As Boolean = False) As SSDRlib
        Dim Link As SSDRlib = Nothing
        OnUI(Sub() Link = New SSDRlib("Test", "1.0", New Bitmap(200, 100), serial, autoConnect, bind, timeOut))
        Links.Add(Link)
        Return Link
    End Function

    ''' <summary>
    ''' Closes the test's connections and stops their watch, which disposing leaves running, so that
    ''' it no longer runs on the UI thread.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        OnUI(Sub() Links.ForEach(Sub(l)
                                     Watch(l).Enabled = False
                                     l.Dispose()
                                 End Sub))
    End Sub

    ''' <summary>The connection's watch, the timer that checks the radio every 100 ms.</summary>
    Private Shared Function Watch(link As SSDRlib) As Timer
        ' The watch timer is a private field, so it is read through reflection. The cast expects a
        ' Forms Timer.
        Return CType(GetType(SSDRlib).GetField("_tmrSSDR", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(link), Timer)
    End Function

    Private Shared Function Index(serial As String) As Integer
        ' Gives -1 when the radio is not in API's list.
        Return API.RadioList.FindIndex(Function(r) r.Serial = serial)
    End Function

    ''' <summary>Changes the radios file as the edit says.</summary>
    Private Shared Sub ChangeRadios(edit As Action(Of XDocument))
        ' The whole file is loaded, edited and written back. API's radio list catches up with the
        ' file only later, so callers wait on the list afterwards.
        Dim Radios As XDocument = XDocument.Load(RadiosFile)
        edit(Radios)
        Radios.Save(RadiosFile)
    End Sub

    <Fact>
    Public Sub ConnectDialogChoosesFromTheListBySerialOrAutomatically()
        StartKeyer()
        ' The reply is registered before Open because the constructor shows the dialog. Item 1 of
        ' the three listed radios is TEST-2.
        Answer(Of SSDRlib)(Sub(f)
                               Assert.Equal(3, f.lstRadios.Items.Count)
                               Assert.Equal("FLEX-6400 - N1TST - Test - s/n: TEST-2", f.lstRadios.Items(1))
                               f.lstRadios.SelectedIndex = 1
                               f.btnConnect.PerformClick()
                           End Sub)
        Dim chosen As SSDRlib = Open("")
        Assert.True(chosen.RadioConnected)
        Assert.Equal("FLEX-6400", chosen.CurrentRadioModel)
        ' The info string is built in a different format from the dialog's list entry.
        Assert.Equal("FLEX-6400 - N1TST - Test  (s/n TEST-2)", chosen.CurrentRadioInfo)

        ' A serial connects without the dialog, to that radio's index in API's list.
        Assert.Equal(Index("TEST-2"), Open("TEST-2").ConnectedRadioIndex)
        ' Automatic connection takes the first radio in the list, index 0.
        Assert.Equal(0, Open("", True).ConnectedRadioIndex)

        Answer(Of SSDRlib)(Sub(f) f.btnCancel.PerformClick())
        Dim cancelled As SSDRlib = Open("")
        ' Cancel leaves the connection down, with index -1.
        Assert.False(cancelled.RadioConnected)
        Assert.Equal(-1, cancelled.ConnectedRadioIndex)
    End Sub

    <Fact>
    Public Sub NoRadiosDialogRetriesThenCloses()
        StartKeyer()
        ' The program's own connection would spend its time-out reconnecting while no radio is there.
        OnUI(Sub() Watch(SSDR).Enabled = False)
        Try
            ' Emptying the root removes every radio, which leads to the no-radios panel.
            ChangeRadios(Sub(d) d.Root.RemoveNodes())
            Assert.True(WaitFor(Function() API.RadioList.Count = 0))
            Dim Link As SSDRlib = Nothing, Dialog As SSDRlib = Nothing, Hidden As Boolean
            ' The constructor does not return until its dialog is closed, so it runs through
            ' Later. Link is set only once the dialog has been closed.
            Later(Sub() Link = New SSDRlib("Test", "1.0", New Bitmap(200, 100), "", True, False, 1))
            Dim NoRadios As Func(Of SSDRlib, Boolean) = Function(f) f.pnlNoRadios.Visible
            ' The predicate picks the dialog only while its no-radios panel is showing. The first
            ' answer presses Retry.
            Answer(Of SSDRlib)(Sub(f)
                                   Dialog = f
                                   CType(f.Controls.Find("btnRetry", True)(0), Button).PerformClick()
                               End Sub, NoRadios)
            Assert.True(WaitFor(Function()
                                    ' Visible is read on the UI thread. Retry hides the dialog
                                    ' before the panel comes back.
                                    OnUI(Sub() Hidden = Dialog IsNot Nothing AndAlso Not Dialog.Visible)
                                    Return Hidden
                                End Function))
            ' With still no radios the panel comes back, and Close ends the dialog without a
            ' connection.
            Answer(Of SSDRlib)(Sub(f) f.btnClose.PerformClick(), NoRadios)
            Assert.True(WaitFor(Function() Link IsNot Nothing))
            Links.Add(Link)
            Assert.False(Link.RadioConnected)
        Finally
            ' The file is written back with no extra radio, and the program's watch is restarted.
            ' The test then waits for the program's connection to return for the tests that
            ' follow.
            WriteRadios("")
            OnUI(Sub() Watch(SSDR).Enabled = True)
            Assert.True(WaitFor(Function() SSDR.CurrentRadio IsNot Nothing AndAlso SSDR.CurrentRadio.Connected))
        End Try
    End Sub

    <Fact>
    Public Sub WatchReportsALostRadioThenRaisesFatalError()
        StartKeyer()
        WriteRadios("<Radio Serial='TEST-4' Model='FLEX-6700' Versions='SmartSDR=3.1.0' />")
        Assert.True(WaitFor(Function() Index("TEST-4") >= 0))
        ' A time-out of 1 keeps the wait short before the loss is reported.
        Dim Link As SSDRlib = Open("TEST-4", timeOut:=1)
        Dim Fatal As String = ""
        AddHandler Link.FatalError, Sub(s, e) Fatal = e.Message
        Dim Msg As String = ""
        Assert.True(Link.CheckRadioConnection(Msg))
        ' While connected, the check gives true, and its message names the radio by serial.
        Assert.Equal("RADIO:  TEST-4", Msg)

        Dim Radio As Radio = Link.CurrentRadio
        ' On the UI thread, so that the watch's next tick comes only after the check.
        OnUI(Sub()
                 WriteRadios("")
                 Assert.True(WaitFor(Function() Not Radio.Connected AndAlso Index("TEST-4") = -1))
                 Assert.False(Link.CheckRadioConnection(Msg))
             End Sub)
        ' The check reports the loss at once. FatalError comes later, from the watch's own tick.
        Assert.Equal("Radio Not connected!", Msg)
        Assert.True(WaitFor(Function() Fatal <> ""))
        Assert.Equal("Connection To radio lost!", Fatal)
        ' The connection keeps the same Radio object after the loss instead of clearing it.
        Assert.Same(Radio, Link.CurrentRadio)
    End Sub

    <Fact>
    Public Sub InfoAndWatchFollowTheConnectedRadioWhenAnEarlierOneLeaves()
        StartKeyer()
        ChangeRadios(Sub(d) d.Root.Add(<Radio Serial="TEST-4" Model="FLEX-6700"/>, <Radio Serial="TEST-5" Model="FLEX-6500" Callsign="K5TST"/>))
        Assert.True(WaitFor(Function() Index("TEST-5") >= 0))
        Dim Link As SSDRlib = Open("TEST-5")
        Dim Radio As Radio = Link.CurrentRadio
        ' Removing TEST-4, which comes before TEST-5 in the list, shifts TEST-5's position. The
        ' model and info must still be TEST-5's.
        ChangeRadios(Sub(d) d.Root.Elements.First(Function(r) r.@Serial = "TEST-4").Remove())
        Assert.True(WaitFor(Function() Index("TEST-4") = -1))
        Assert.Equal("FLEX-6500", Link.CurrentRadioModel)
        ' The empty nickname leaves its slot blank in the info string.
        Assert.Equal("FLEX-6500 - K5TST -   (s/n TEST-5)", Link.CurrentRadioInfo)

        ' On the UI thread, so that the watch's next tick comes only after the check.
        OnUI(Sub()
                 ' Marking the radio unavailable drops its connection without removing it from the
                 ' file.
                 ChangeRadios(Sub(d) d.Root.Elements.First(Function(r) r.@Serial = "TEST-5").@Available = "false")
                 Assert.True(WaitFor(Function() Not Radio.Connected))
                 Assert.False(Link.CheckRadioConnection())
             End Sub)
        ' Removing the attribute makes the radio available again, and the watch reconnects to the
        ' same Radio object.
        ChangeRadios(Sub(d) d.Root.Elements.First(Function(r) r.@Serial = "TEST-5").@Available = Nothing)
        Assert.True(WaitFor(Function() Link.CurrentRadio IsNot Nothing AndAlso Link.CurrentRadio.Connected))
        Assert.Same(Radio, Link.CurrentRadio)
        WriteRadios("")
    End Sub

    <Fact>
    Public Sub CWKeyerSendsTextMacrosAndClearsItsBuffer()
        StartKeyer()
        Dim Link As SSDRlib = Open("TEST-2")
        Dim Sent As New Concurrent.ConcurrentQueue(Of Integer)
        ' CharSent gives the index of each character as it goes out.
        AddHandler Link.CharSent, Sub(i) Sent.Enqueue(i)
        Link.CWX_Speed = 60
        Link.CWX_Delay = 15
        Assert.Equal(60, Link.CurrentRadio.GetCWX.Speed)
        Assert.Equal(15, Link.CWX_Delay)
        ' This is the frequency of slice A of TEST-2, listed as 3.550000 MHz in
        ' SlicesAreListedSelectedTunedAndFollowed.
        Assert.Equal(3.55, Link.CWX_GetTXFrequency(0, ""))

        ' CWX_Send returns the index of the first character. Each later character takes the next
        ' index, so "EE" gives First and First + 1.
        Dim First As Integer = Link.CWX_Send("EE")
        Assert.True(WaitFor(Function() Sent.Count = 2))
        Assert.Equal({First, First + 1}, Sent)

        Assert.True(Link.CWX_SetMacro(2, "TU"))
        Dim Macro As String = ""
        Assert.True(Link.CWX_GetMacro(2, Macro))
        Assert.Equal("TU", Macro)
        ' Macros are numbered from 1 in CWX_SetMacro and CWX_GetMacro, but CWX_Macros is
        ' zero-based, so macro 2 sits at entry 1.
        Assert.Equal("TU", Link.CWX_Macros(1))
        ' Macro numbers outside the accepted range are refused: 13 fails to set, and sending 0
        ' returns -1.
        Assert.False(Link.CWX_SetMacro(13, "X"))
        Assert.Equal(-1, Link.CWX_SendMacro(0))

        Sent = New Concurrent.ConcurrentQueue(Of Integer)
        ' At 5 wpm the queued text is still waiting when Erase and ClearBuffer run. In the 1.5 s
        ' that follow, at most one character gets out.
        Link.CWX_Speed = 5
        Link.CWX_SendMacro(2)
        Link.CWX_Send("ABCDEF")
        Link.CWX_Erase(3)
        Link.CWX_ClearBuffer()
        Threading.Thread.Sleep(1500)
        Assert.True(Sent.Count <= 1)
        Link.CWX_Speed = 60
        Link.CWX_Send("E", 7)
        Assert.True(WaitFor(Function() Sent.Count >= 1))
    End Sub

    <Fact>
    Public Sub SlicesAreListedSelectedTunedAndFollowed()
        StartKeyer()
        Dim Link As SSDRlib = Open("TEST-2")
        Dim Added As Integer = 0
        AddHandler Link.SliceAdded, Sub(s) Added += 1
        ' Each entry shows the slice letter and its frequency in MHz to six places. Reading the
        ' list does not mark it as changed.
        Assert.Equal({"A -- 3.550000 MHz", "B -- 10.000000 MHz"}, Link.ListOfSlices)
        Assert.False(Link.ListOfSlicesChanged)
        Assert.Equal("A"c, Link.TXSliceName)
        Assert.Equal(0, Link.TXSliceIndex)
        Assert.Equal(0, Link.TransmitSliceIndex)
        Assert.Equal("80m", Link.TransmitSliceBand)
        Assert.Equal("A"c, Link.ActiveSliceName)
        Assert.Equal(0, Link.ActiveSliceIndex)
        Dim Band As String = "", TX As Slice = Nothing, Active As Slice = Nothing
        Assert.True(Link.GetTXSlice(TX, Band))
        Assert.Equal("80m", Band)
        Assert.True(Link.GetActiveSlice(Active))

        Assert.True(Link.SelectSlice("B"c))
        ' These are the panadapter bandwidth limits asserted with slice B selected.
        Assert.Equal(7.0, Link.MaximumPanadapterBandwidth)
        Assert.Equal(0.001, Link.MinimumPanadapterBandwidth)
        Dim Msg As String = ""
        ' An unknown slice, given as a letter or an index, fails and names what was asked for in
        ' the message.
        Assert.False(Link.SelectSlice("Z"c, Msg))
        Assert.Equal("Slice 'Z' not found!", Msg)
        Assert.True(Link.SelectSlice(0))
        Assert.False(Link.SelectSlice(5, Msg))
        Assert.Equal("Slice '5' not found!", Msg)

        ' 10.0 MHz counts as WWV and not as a band. Setting 10.12 MHz moves the slice into 30m.
        Assert.Equal("WWV", Link.SliceBand("B"c))
        Link.SliceFrequency("B"c) = 10.12
        Assert.Equal("30m", Link.SliceBand(1))
        Link.SliceFrequency(1) = 14.2
        Assert.Equal(14.2, Link.SliceFrequency("B"c))
        Assert.Equal("20m", Link.SliceBand(Link.CurrentRadio.SliceList(1)))
        ' An unknown slice letter gives a frequency of 0 and the band GEN.
        Assert.Equal(0.0, Link.SliceFrequency("Q"c))
        Assert.Equal("GEN", Link.SliceBand("Q"c))

        WriteRadios("")
        ' The file is first put back to its usual radios, and a third slice is then added to
        ' TEST-2.
        ChangeRadios(Sub(d) d.Root.Elements.First(Function(r) r.@Serial = "TEST-2").Add(<Slice Index="2" Freq="50.1"/>))
        Assert.True(WaitFor(Function() Link.ListOfSlicesChanged))
        Assert.Equal(3, Link.ListOfSlices.Length)
        ' Reading ListOfSlices clears the changed flag. SliceAdded is raised once for the new
        ' slice.
        Assert.False(Link.ListOfSlicesChanged)
        Assert.Equal(1, Added)
        WriteRadios("")
        ' Putting the file back removes the slice again, and the flag is set once more.
        Assert.True(WaitFor(Function() Link.ListOfSlicesChanged))
    End Sub

    <Fact>
    Public Sub TransmitSliceIsMissingWhenNoSliceTransmits()
        StartKeyer()
        ' TEST-3 has no transmitting slice, so every transmit getter gives its empty value: -1,
        ' '?' or "".
        Dim Link As SSDRlib = Open("TEST-3")
        Dim TX As Slice = Nothing, Band As String = "", Msg As String = ""
        Assert.False(Link.GetTXSlice(TX, Band, Msg))
        Assert.StartsWith("No slices found!", Msg)
        Assert.Equal(-1, Link.TransmitSliceIndex)
        Assert.Equal("?"c, Link.TXSliceName)
        Assert.Equal("", Link.TransmitSliceBand)
        Assert.False(Link.GetActiveSlice(TX, Msg))
        Assert.Equal("?"c, Link.ActiveSliceName)
    End Sub

    <Fact>
    Public Sub MemoriesAreAddedSetAndRemovedOnceEach()
        StartKeyer()
        Dim Link As SSDRlib = Open("TEST-2")
        Dim Added As Integer = 0, Removed As Integer = 0
        ' The events may come on another thread, so the counts are raised with Interlocked.
        AddHandler Link.MemoryAdded, Sub(ByRef m As Memory) Threading.Interlocked.Increment(Added)
        AddHandler Link.MemoryRemoved, Sub(ByRef m As Memory) Threading.Interlocked.Increment(Removed)
        Dim Mem As Memory = Nothing
        OnUI(Sub() Assert.True(Link.AddMemory(Mem)))
        Assert.True(Mem.Index >= 0)
        Assert.True(WaitFor(Function() Added = 1))

        Dim Template As New Memory(Link.CurrentRadio, 0) With {.Freq = 7.03, .Name = "QRP", .Mode = "CW", .ToneMode = FMToneMode.CTCSS_TX, .OffsetDirection = FMTXOffsetDirection.Up}
        ' SetMemoryProperties copies name, tone mode and the other fields from Template onto the
        ' memory at that index.
        OnUI(Sub() Assert.True(Link.SetMemoryProperties(Mem.Index, Template)))
        Assert.Equal("QRP", Mem.Name)
        Assert.Equal(FMToneMode.CTCSS_TX, Mem.ToneMode)
        Assert.True(WaitFor(Function() Link.CurrentRadio.MemoryList.Count = 3))
        Assert.Equal({Mem, Template}, Link.MemoryList)
        Assert.Equal(3, Added)

        OnUI(Sub() Assert.True(Link.RemoveMemory(Mem)))
        Assert.True(WaitFor(Function() Removed = 1))
        Dim Msg As String = ""
        OnUI(Sub() Assert.False(Link.RemoveMemory(Mem, Msg)))
        ' Removing a memory that is already gone fails only after the wait times out, and the
        ' message says so.
        Assert.Equal("TIMEOUT ERROR:  RemoveMemory function timed out!", Msg)
        OnUI(Sub() Assert.True(Link.AddMemory(Mem)))
        ' A memory can also be removed by its position in the radio's list.
        OnUI(Sub() Assert.True(Link.RemoveMemory(Link.CurrentRadio.MemoryList.IndexOf(Mem))))
        OnUI(Sub() Assert.True(Link.ClearMemories()))
        Assert.True(WaitFor(Function() Link.CurrentRadio.MemoryList.Count = 0))
    End Sub

    <Fact>
    Public Sub TransmitterPowersAndSWRAveragedWhileTuning()
        StartKeyer()
        Dim Link As SSDRlib = Open("TEST-2")
        Link.RFPower = 75
        Link.TunePower = 15
        Assert.Equal(75, Link.RFPower)
        Assert.Equal(15, Link.TunePower)
        ' SWR reads 0 while not tuning.
        Assert.Equal(0.0F, Link.SWR)
        Link.Tune = True
        Assert.True(Link.Tune)
        Dim Swr As Single
        ' While tuning, SWR is read on the UI thread and comes to about 2.
        OnUI(Sub() Swr = Link.SWR)
        Assert.InRange(Swr, 1.95F, 2.05F)
        Link.Tune = False
        Assert.Equal(0.0F, Link.SWR)
    End Sub

    <Fact>
    Public Sub MetersFollowTheRadioAndOldVersionsGiveVoltsTimesFour()
        StartKeyer()
        Dim Old As SSDRlib = Open("TEST-2")
        Assert.True(Old.SelectSlice("A"c))
        ' Selecting slice A is what makes the S-meter follow that slice. Volts stay 0 until the
        ' first reading arrives.
        Assert.True(WaitFor(Function() Old.SMeter = -80 AndAlso Old.Temperature = 40 AndAlso Old.Volts <> 0))
        Assert.Equal(13.7F, Old.Volts, 3)
        Dim Current As SSDRlib = Open("", True)
        Assert.True(WaitFor(Function() Current.Volts <> 0))
        ' The radio connected automatically reads 13.8 V where TEST-2 reads 13.7. TEST-3, which
        ' gives no version, reads like TEST-2.
        Assert.Equal(13.8F, Current.Volts, 3)
        Dim NoVersion As SSDRlib = Open("TEST-3")
        Assert.True(WaitFor(Function() NoVersion.Volts <> 0))
        Assert.Equal(13.7F, NoVersion.Volts, 3)
    End Sub

    <Fact>
    Public Sub VersionDecidesBindingToTheSmartSDRClient()
        StartKeyer()
        Dim Current As SSDRlib = Open("", True)
        ' The automatically connected radio reports 2.7.6, which allows binding to the client, and
        ' the bind is made at once.
        Assert.Equal(New Version(2, 7, 6), Current.CurrentVersion)
        Assert.True(Current.CanBindToClient)
        Assert.True(Current.BindToClient)
        Assert.Equal("0x4A3B2C1D", Current.CurrentRadio.BoundClientID)

        Dim Old As SSDRlib = Open("TEST-2")
        Assert.Equal(New Version(1, 10, 16), Old.CurrentVersion)
        Assert.False(Old.CanBindToClient)

        Dim Msg As String = ""
        ' TEST-3 gives no version data. CurrentVersion is then Nothing and explains why in the
        ' message.
        Assert.Null(Open("TEST-3").CurrentVersion(Msg))
        Assert.Equal("ERROR:  No version data found.", Msg)
        Assert.False(Open("TEST-3").CanBindToClient)
        ' Where binding is required, a radio that gives no version ends the connection: no watch starts.
        Assert.False(Watch(Open("TEST-3", bind:=True)).Enabled)
    End Sub

    <Fact>
    Public Sub TickBindsWhileTheClientRunsAndTellsOfTransmitBandChanges()
        StartKeyer()
        Dim Link As SSDRlib = Open("", True)
        ' The bound client is cleared, so any new bind must come from the watch's ticks.
        Link.CurrentRadio.BoundClientID = Nothing
        Dim Bands As New List(Of String)
        AddHandler Link.TransmitSliceBandChanged, Sub(s As Object, ByRef e As TransmitSliceBandChangedEventArgs) Bands.Add(e.Slice & " " & e.Band)

        Dim Client As String = Path.Combine(Home, "SmartSDR")
        ' A copy of sleep named SmartSDR runs for 30 s, long enough to be seen as the running
        ' client.
        File.Copy("/bin/sleep", Client, True)
        Using P As Process = Process.Start(Client, "30")
            Assert.True(WaitFor(Function() Link.ClientIsRunning))
            Assert.True(WaitFor(Function() Link.CurrentRadio.BoundClientID = "0x4A3B2C1D"))
            ' While the client runs, the tick binds again and reports slice A's band. Moving the
            ' slice to 7.01 MHz reports 40m.
            Assert.True(WaitFor(Function() Bands.Contains("A 20m")))
            Link.SliceFrequency("A"c) = 7.01
            Assert.True(WaitFor(Function() Bands.Contains("A 40m")))
            ' Slice A is put back in 20m before the client stops, and the binding is then dropped.
            Link.SliceFrequency("A"c) = 14.025
            P.Kill()
        End Using
        Assert.True(WaitFor(Function() Link.CurrentRadio.BoundClientID Is Nothing))
    End Sub

    <Fact>
    Public Sub BandsTonesAndOffsetsConvert()
        Dim Link As SSDRlib = Open("", True)
        Assert.Equal("30m", Link.FrequencyToBand(10.12))
        ' Band edges are exact: 7.3 MHz is 40m but 7.31 MHz is GEN, 10.0 MHz is WWV, and 13.0 MHz
        ' falls between bands as GEN.
        Assert.Equal("WWV", Link.FrequencyToBand(10.0))
        Assert.Equal("GEN", Link.FrequencyToBand(13.0))
        Assert.Equal("40m", Link.FrequencyToBand(7.3))
        Assert.Equal("GEN", Link.FrequencyToBand(7.31))
        Assert.Equal("2200m", Link.FrequencyToBand(0.1357))
        Assert.Equal(FMTXOffsetDirection.Up, SSDRlib.OffsetDirectionFromString("UP"))
        ' An empty offset string gives Simplex.
        Assert.Equal(FMTXOffsetDirection.Simplex, SSDRlib.OffsetDirectionFromString(""))
        Assert.Equal("DOWN", SSDRlib.OffsetDirectionToString(FMTXOffsetDirection.Down))
        ' CTCSS_RX does not map to its own mode and comes back as Off. CTCSS_TX converts both
        ' ways.
        Assert.Equal(FMToneMode.Off, SSDRlib.ToneModeFromString("CTCSS_RX"))
        Assert.Equal("CTCSS_TX", SSDRlib.ToneModeToString(SSDRlib.ToneModeFromString("CTCSS_TX")))
        ' The flag is cleared by hand here, and any change to the radios file sets it again.
        Link.RadioListChanged = False
        WriteRadios("<Radio Serial='TEST-5' Model='FLEX-6500' />")
        Assert.True(WaitFor(Function() Link.RadioListChanged))
        WriteRadios("")
    End Sub

End Class
