Imports System.IO
Imports System.Threading

''' <summary>
''' Runs the program's forms on one UI thread of their own, with the stand-in radio described in a
''' copy of stubs/FlexLib/Radios.sample.xml and the program's data folder in a fresh folder.
''' </summary>
Friend Module Harness

    Friend ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "keyer-tests-" & Process.GetCurrentProcess.Id)
    Friend ReadOnly RadiosFile As String = Path.Combine(Home, "Radios.xml")
    Friend ReadOnly Keyed As New StringWriter
    ''' <summary>Standard output, locked by each write and by TakeKeyed.</summary>
    Private ReadOnly KeyedOut As TextWriter = TextWriter.Synchronized(Keyed)

    Private UI As Control
    Private Keyer As frmMorseKeyer6K

    Sub New()
        If Directory.Exists(Home) Then Directory.Delete(Home, True)
        Directory.CreateDirectory(Home)
        WriteRadios("")
        Environment.SetEnvironmentVariable("FLEXLIB_RADIOS", RadiosFile)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Home)
        Console.SetOut(KeyedOut)
    End Sub

    ''' <summary>
    ''' Writes the radios file: the sample radio, a FLEX-6400 with an old version and two slices,
    ''' a radio whose versions name no SmartSDR, and what is given.
    ''' </summary>
    Friend Sub WriteRadios(more As String)
        Dim Radios As XDocument = XDocument.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Radios.sample.xml"))
        Radios.Root.Add(XElement.Parse(
            "<Radio Serial='TEST-2' Model='FLEX-6400' Callsign='N1TST' Nickname='Test' Versions='FPGA=1.0#SmartSDR=1.10.16'
                    PATemp='40' Volts='54.8' SWR='1.5 2.5'>
               <Slice Index='0' Freq='3.55' Transmit='true' Active='true' MinBandwidth='0.001' MaxBandwidth='3.5' SMeter='-80' />
               <Slice Index='1' Freq='10.0' MinBandwidth='0.001' MaxBandwidth='7.0' />
             </Radio>"), XElement.Parse("<Radio Serial='TEST-3' Model='FLEX-6300' Versions='FPGA=1.0' Volts='54.8' />"))
        If more <> "" Then Radios.Root.Add(XElement.Parse(more))
        Radios.Save(RadiosFile)
        ' Once discovery runs, the next test finds the radios as written.
        WaitFor(Function() API.RadioList.Count = 0 OrElse API.RadioList.Count = Radios.Root.Elements.Count)
    End Sub

    ''' <summary>
    ''' Runs the action on the UI thread and waits for it, a minute at most; its exception is thrown
    ''' here. An exception that leaves the message loop (Mono's timers let it through) is written to
    ''' standard error, and the loop goes on.
    ''' </summary>
    Friend Sub OnUI(action As Action)
        If UI Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    AddHandler Application.ThreadException, Sub(s, e) Console.Error.WriteLine("UI thread: " & e.Exception.ToString)
                                    UI = New Control
                                    UI.CreateControl()
                                    ready.Set()
                                    Do
                                        Try
                                            Application.Run()
                                        Catch ex As Exception
                                            Console.Error.WriteLine("UI thread: " & ex.ToString)
                                        End Try
                                    Loop
                                End Sub) With {.IsBackground = True}
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        Dim done As IAsyncResult = UI.BeginInvoke(Sub()
                                                      Try
                                                          action()
                                                      Catch ex As Exception
                                                          failure = ex
                                                      End Try
                                                  End Sub)
        If Not done.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(1)) Then
            Throw New TimeoutException("The UI thread did not finish the action within a minute; shown: " & String.Join(", ", Application.OpenForms.OfType(Of Form).Where(Function(f) f.Visible).Select(Function(f) f.Text)))
        End If
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>The first shown form of type T that matches, or Nothing; call it on the UI thread.</summary>
    Private Function Find(Of T As Form)(match As Func(Of T, Boolean)) As T
        Return Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (match Is Nothing OrElse match(f)))
    End Function

    ''' <summary>
    ''' Does the action on the first shown form of type T that matches, modal ones included. When the
    ''' action fails, the form is closed, so that no modal dialog is left waiting.
    ''' </summary>
    Friend Sub Answer(Of T As Form)(action As Action(Of T), Optional match As Func(Of T, Boolean) = Nothing)
        OnUI(Sub()
                 Dim tmr As New Windows.Forms.Timer With {.Interval = 50}
                 AddHandler tmr.Tick, Sub()
                                          Dim frm As T = Find(match)
                                          If frm IsNot Nothing Then
                                              tmr.Dispose()
                                              Try
                                                  action(frm)
                                              Catch
                                                  frm.Close()
                                                  Throw
                                              End Try
                                          End If
                                      End Sub
                 tmr.Start()
             End Sub)
    End Sub

    ''' <summary>Starts the action on the UI thread without waiting for it, for one that opens a modal dialog.</summary>
    Friend Sub Later(action As Action)
        OnUI(Sub() UI.BeginInvoke(action))
    End Sub

    ''' <summary>Waits for a shown form of type T that matches, and returns it.</summary>
    Friend Function Shown(Of T As Form)(Optional match As Func(Of T, Boolean) = Nothing) As T
        Dim found As T = Nothing
        WaitFor(Function()
                    OnUI(Sub() found = Find(match))
                    Return found IsNot Nothing
                End Function)
        Assert.NotNull(found)
        Return found
    End Function

    Friend Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim Until As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < Until
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>The characters the stand-in radio keyed since the last call.</summary>
    Friend Function TakeKeyed() As String
        SyncLock KeyedOut
            Dim text As String = Keyed.ToString
            Keyed.GetStringBuilder.Clear()
            Return String.Concat(text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.StartsWith("CWX: ")).Select(Function(l) l.Substring(5, 1)))
        End SyncLock
    End Function

    ''' <summary>What the stand-in radio keys from now until the expected text has come, or thirty seconds.</summary>
    Friend Function KeyedUntil(expected As String) As String
        Dim text As String = ""
        WaitFor(Function()
                    text &= TakeKeyed()
                    Return text.Contains(expected)
                End Function, 30)
        Return text
    End Function

    ''' <summary>Waits until the stand-in radio has keyed nothing for half a second (thirty seconds at most), and drops what it keyed.</summary>
    Friend Sub Quiet()
        WaitFor(Function()
                    Thread.Sleep(500)
                    Return TakeKeyed() = ""
                End Function, 30)
    End Sub

    ''' <summary>Starts the program's main window once (or again), as the program does: Connect, then the callsign.</summary>
    Friend Function StartKeyer(Optional again As Boolean = False) As frmMorseKeyer6K
        If Keyer Is Nothing OrElse again Then
            Answer(Of SSDRlib)(Sub(f)
                                   f.lstRadios.SelectedIndex = 0
                                   f.btnConnect.PerformClick()
                               End Sub)
            If String.IsNullOrEmpty(SetupFileName) Then
                Answer(Of dlgStartup)(Sub(d)
                                          d.txtMyCall.Text = "W1ABC"
                                          d.btnSave.PerformClick()
                                      End Sub)
            End If
            OnUI(Sub()
                     Keyer = New frmMorseKeyer6K
                     Keyer.Show()
                     ' The first start of a version also shows the About box as a reminder.
                     For Each Reminder As AboutDonate In Application.OpenForms.OfType(Of AboutDonate).ToList
                         Reminder.Close()
                     Next
                 End Sub)
        End If
        Return Keyer
    End Function

End Module
