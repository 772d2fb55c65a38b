Imports Flex.Smoothlake.FlexLib

''' <summary>
''' Example of SSDRlib: connects to the first radio found, prints what it knows of the radio and
''' its slices, keys a short text on the radio's CW keyer and adds a memory.
''' </summary>
Module Program

    Sub Main()
        Dim SSDR As New SSDRlib("SSDRlib example", "1.0", New Bitmap(100, 100), "", True, True, 15)
        AddHandler SSDR.FatalError, Sub(sender, e) Console.WriteLine("Fatal: " & e.Message)
        If Not SSDR.RadioConnected Then Return

        Console.WriteLine("Radio: " & SSDR.CurrentRadioInfo)
        Console.WriteLine("SmartSDR version: " & SSDR.CurrentVersion.ToString)
        For Each slc As Slice In SSDR.CurrentRadio.SliceList
            Console.WriteLine("Slice " & slc.Letter & ": " & slc.ToString & ", " & SSDR.SliceBand(slc))
        Next
        Console.WriteLine("Transmit slice: " & SSDR.TXSliceName & " on " & SSDR.TransmitSliceBand)

        Dim Keyed As Integer = 0
        AddHandler SSDR.CharSent, Sub(i) Keyed += 1
        SSDR.CWX_Speed = 30
        SSDR.CWX_Send("CQ TEST")
        While Keyed < 7
            Application.DoEvents()
        End While

        Dim Mem As Memory = Nothing
        If SSDR.AddMemory(Mem) Then
            Mem.Freq = SSDR.TransmitSlice.Freq
            Mem.Name = "Example"
            Console.WriteLine("Memory " & Mem.Index & ": " & Mem.Name & " at " & Mem.Freq & " MHz; memories: " & SSDR.MemoryList.Count)
        End If
        Environment.Exit(0)
    End Sub

End Module
