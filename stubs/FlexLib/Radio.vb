' Stand-in for the radio's client library (FlexLib) and for the radio itself, written from its
' callers in this project. The radio takes its model, versions, GUI clients, slices and meter
' readings from its <Radio> element in the FLEXLIB_RADIOS file; memories, powers, tune and the
' CW keyer are kept here as a radio would keep them.
Imports System.Threading

Public Enum FMTXOffsetDirection
    Down
    Simplex
    Up
End Enum

Public Enum FMToneMode
    Off
    CTCSS_TX
End Enum

Public Class GUIClient
    Public Property ClientID As String
    Public Property Program As String
End Class

Public Class Panadapter
    Public Property MinBandwidth As Double
    Public Property MaxBandwidth As Double
End Class

''' <summary>A meter's readings from the radio's file, "1.2 1.5 1.9", given in turn.</summary>
Friend Class Readings
    Private ReadOnly Values As Single()
    Private Position As Integer

    Friend Sub New(text As String)
        Values = (If(text, "")).Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(v) Single.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray
    End Sub

    Friend Function TryNext(ByRef value As Single) As Boolean
        If Values.Length = 0 Then Return False
        value = Values(Position Mod Values.Length)
        Position += 1
        Return True
    End Function
End Class

Public Class Radio

    Public Event SliceAdded(slc As Slice)
    Public Event SliceRemoved(slc As Slice)
    Public Event MemoryAdded(mem As Memory)
    Public Event MemoryRemoved(mem As Memory)
    Public Event SWRDataReady(swr As Single)
    Public Event PATempDataReady(temp As Single)
    Public Event VoltsDataReady(volts As Single)

    Public Property Serial As String
    Public Property Model As String
    Public Property Callsign As String
    Public Property Nickname As String
    Public Property Versions As String
    Public Property Connected As Boolean
    Public Property BoundClientID As String
    Public Property RFPower As Integer = 100
    Public Property TunePower As Integer = 10
    Public Property TXTune As Boolean
    Public ReadOnly Property SliceList As New List(Of Slice)
    Public ReadOnly Property MemoryList As New List(Of Memory)
    Public ReadOnly Property GuiClients As New List(Of GUIClient)

    Private Description As XElement
    Private SWR, PATemp, Volts As Readings
    Private Meters As Timer
    Private CW As CWX
    Private LastMemoryIndex As Integer = -1

    Private _mox As Boolean
    ''' <summary>The radio transmits while Mox is set or while it tunes.</summary>
    Public Property Mox As Boolean
        Get
            Return _mox OrElse TXTune
        End Get
        Set(value As Boolean)
            _mox = value
        End Set
    End Property

    Public ReadOnly Property TransmitSlice As Slice
        Get
            Return SliceList.Find(Function(s) s.IsTransmitSlice)
        End Get
    End Property

    Public ReadOnly Property ActiveSlice As Slice
        Get
            Return SliceList.Find(Function(s) s.Active)
        End Get
    End Property

    ''' <summary>
    ''' Takes the radio's description from the file: Nothing when the radio is gone, and
    ''' Available="false" while it is listed but takes no connection. Describe (discovery's
    ''' thread) and Connect (the caller's) run one at a time.
    ''' </summary>
    Friend Sub Describe(x As XElement)
        SyncLock SliceList
            Description = x
            If x Is Nothing OrElse x.@Available = "false" Then
                If Connected Then Disconnect()
                If x Is Nothing Then Return
            End If
            Model = x.@Model
            Callsign = x.@Callsign
            Nickname = x.@Nickname
            Versions = x.@Versions
            SWR = New Readings(x.@SWR)
            PATemp = New Readings(x.@PATemp)
            Volts = New Readings(x.@Volts)
            GuiClients.Clear()
            For Each c As XElement In x.Elements("GuiClient")
                GuiClients.Add(New GUIClient With {.ClientID = c.@ClientID, .Program = c.@Program})
            Next
            If Connected Then ReadSlices()
        End SyncLock
    End Sub

    Public Function Connect(Optional reason As Object = Nothing) As Boolean
        If Connected Then Return True
        ' Checked before the lock too, so that a caller retrying in a loop leaves discovery room.
        If Description Is Nothing OrElse Description.@Available = "false" Then Return False
        SyncLock SliceList
            If Description Is Nothing OrElse Description.@Available = "false" Then Return False
            Connected = True
            ReadSlices()
            Meters = New Timer(AddressOf ReadMeters, Nothing, 50, 50)
            Return True
        End SyncLock
    End Function

    Private Sub Disconnect()
        Connected = False
        Meters.Dispose()
        For Each slc As Slice In SliceList.ToArray
            SliceList.Remove(slc)
            RaiseEvent SliceRemoved(slc)
        Next
    End Sub

    ''' <summary>Slices come and go as the file says; a slice that stays keeps its frequency.</summary>
    Private Sub ReadSlices()
        Dim found As List(Of XElement) = Description.Elements("Slice").ToList
        For Each slc As Slice In SliceList.ToArray
            If Not found.Any(Function(x) CInt(x.@Index) = slc.Index) Then
                SliceList.Remove(slc)
                RaiseEvent SliceRemoved(slc)
            End If
        Next
        For Each x As XElement In found
            Dim slc As Slice = SliceList.Find(Function(s) s.Index = CInt(x.@Index))
            Dim isNew As Boolean = slc Is Nothing
            If isNew Then slc = New Slice(CInt(x.@Index), Val(x.@Freq), Val(x.@MinBandwidth), Val(x.@MaxBandwidth))
            slc.IsTransmitSlice = (x.@Transmit = "true")
            slc.Active = (x.@Active = "true")
            slc.SMeter = New Readings(x.@SMeter)
            If isNew Then
                SliceList.Add(slc)
                RaiseEvent SliceAdded(slc)
            End If
        Next
    End Sub

    Private Sub ReadMeters(state As Object)
        Dim value As Single
        If PATemp.TryNext(value) Then RaiseEvent PATempDataReady(value)
        If Volts.TryNext(value) Then RaiseEvent VoltsDataReady(value)
        If Mox AndAlso SWR.TryNext(value) Then RaiseEvent SWRDataReady(value)
        For Each slc As Slice In SliceList.ToArray
            slc.ReadMeter()
        Next
    End Sub

    Public Function GetCWX() As CWX
        If CW Is Nothing Then CW = New CWX(Me)
        Return CW
    End Function

    Public Function FindMemoryByIndex(index As Integer) As Memory
        Return MemoryList.Find(Function(m) m.Index = index)
    End Function

    ''' <summary>The radio answers a memory request a moment later with the memory's index.</summary>
    Friend Sub CreateMemory(mem As Memory)
        If Not Connected Then Return
        ThreadPool.QueueUserWorkItem(
            Sub()
                Thread.Sleep(20)
                SyncLock MemoryList
                    LastMemoryIndex += 1
                    MemoryList.Add(mem)
                    mem.Index = LastMemoryIndex
                End SyncLock
                RaiseEvent MemoryAdded(mem)
            End Sub)
    End Sub

    Friend Sub RemoveMemory(mem As Memory)
        If Not Connected Then Return
        ThreadPool.QueueUserWorkItem(
            Sub()
                Thread.Sleep(20)
                SyncLock MemoryList
                    If Not MemoryList.Remove(mem) Then Return
                End SyncLock
                RaiseEvent MemoryRemoved(mem)
            End Sub)
    End Sub

End Class
