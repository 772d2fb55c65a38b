' Stand-in for the radio's client library (FlexLib) and the radio's CW keyer, written from its
' callers in this project. Text sent is keyed in order, each character taking its Morse length at
' the set speed (a dit lasts 1200 / Speed ms); each keyed character is written to standard output
' as "CWX: <character>" and raises CharSent with its running number.
Imports System.Threading

Public Class CWX

    Public Event CharSent(index As Integer)

    Public Property Speed As Integer = 20
    Public Property Delay As Integer
    Public ReadOnly Property Macros As String() = Enumerable.Repeat("", 12).ToArray

    Private ReadOnly Radio As Radio
    Private ReadOnly Buffer As New List(Of Char)
    Private Queued, Keyed As Integer

    Private Shared ReadOnly Code As New Dictionary(Of Char, String) From {
        {"A"c, ".-"}, {"B"c, "-..."}, {"C"c, "-.-."}, {"D"c, "-.."}, {"E"c, "."}, {"F"c, "..-."},
        {"G"c, "--."}, {"H"c, "...."}, {"I"c, ".."}, {"J"c, ".---"}, {"K"c, "-.-"}, {"L"c, ".-.."},
        {"M"c, "--"}, {"N"c, "-."}, {"O"c, "---"}, {"P"c, ".--."}, {"Q"c, "--.-"}, {"R"c, ".-."},
        {"S"c, "..."}, {"T"c, "-"}, {"U"c, "..-"}, {"V"c, "...-"}, {"W"c, ".--"}, {"X"c, "-..-"},
        {"Y"c, "-.--"}, {"Z"c, "--.."}, {"0"c, "-----"}, {"1"c, ".----"}, {"2"c, "..---"},
        {"3"c, "...--"}, {"4"c, "....-"}, {"5"c, "....."}, {"6"c, "-...."}, {"7"c, "--..."},
        {"8"c, "---.."}, {"9"c, "----."}, {"."c, ".-.-.-"}, {","c, "--..--"}, {"?"c, "..--.."},
        {"/"c, "-..-."}, {"="c, "-...-"}, {"+"c, ".-.-."}, {"-"c, "-....-"}, {"("c, "-.--."},
        {")"c, "-.--.-"}, {"'"c, ".----."}, {":"c, "---..."}, {";"c, "-.-.-."}, {"!"c, "-.-.--"},
        {"@"c, ".--.-."}, {"&"c, ".-..."}, {"$"c, "...-.-"}, {"_"c, "..--.-"}}

    Friend Sub New(radio As Radio)
        Me.Radio = radio
        Dim keyer As New Thread(AddressOf Key) With {.IsBackground = True}
        keyer.Start()
    End Sub

    ''' <summary>Queues the text; returns the running number its first character will have.</summary>
    Public Function Send(text As String) As Integer
        SyncLock Buffer
            Dim first As Integer = Queued + 1
            Buffer.AddRange(text.ToUpperInvariant)
            Queued += text.Length
            Monitor.Pulse(Buffer)
            Return first
        End SyncLock
    End Function

    ''' <summary>Queues the text as the caller's numbered block, and returns that number.</summary>
    Public Function Send(text As String, block As Integer) As Integer
        Send(text)
        Return block
    End Function

    ''' <summary>Macros are numbered 1 to 12 as the function keys; another number gives -1.</summary>
    Public Function SendMacro(index As Integer) As Integer
        Dim text As String = ""
        If Not GetMacro(index, text) Then Return -1
        Return Send(text)
    End Function

    Public Function GetMacro(index As Integer, ByRef text As String) As Boolean
        If index < 1 OrElse index > Macros.Length Then Return False
        text = Macros(index - 1)
        Return True
    End Function

    Public Function SetMacro(index As Integer, text As String) As Boolean
        If index < 1 OrElse index > Macros.Length Then Return False
        Macros(index - 1) = text
        Return True
    End Function

    Public Function getTXFrequency() As Double
        Dim slc As Slice = Radio.TransmitSlice
        Return If(slc Is Nothing, 0.0, slc.Freq)
    End Function

    Public Sub ClearBuffer()
        SyncLock Buffer
            Keyed += Buffer.Count
            Buffer.Clear()
        End SyncLock
    End Sub

    ''' <summary>Takes back the last characters not yet keyed.</summary>
    Public Sub [Erase](count As Integer)
        SyncLock Buffer
            count = Math.Min(count, Buffer.Count)
            Buffer.RemoveRange(Buffer.Count - count, count)
            Queued -= count
        End SyncLock
    End Sub

    ''' <summary>Length of a character in dits, the gap after it included; a space is a word gap.</summary>
    Private Shared Function Dits(ch As Char) As Integer
        If ch = " "c Then Return 7
        Dim pattern As String = ""
        If Not Code.TryGetValue(ch, pattern) Then Return 0
        Return pattern.Sum(Function(e) If(e = "-"c, 3, 1)) + pattern.Length - 1 + 3
    End Function

    Private Sub Key()
        Do
            Dim ch As Char
            SyncLock Buffer
                While Buffer.Count = 0
                    Monitor.Wait(Buffer)
                End While
                ch = Buffer(0)
                Buffer.RemoveAt(0)
            End SyncLock
            Thread.Sleep(Dits(ch) * 1200 \ Math.Max(Speed, 1))
            Dim index As Integer
            SyncLock Buffer
                Keyed += 1
                index = Keyed
            End SyncLock
            If ch <> " "c Then Console.WriteLine("CWX: " & ch)
            RaiseEvent CharSent(index)
        Loop
    End Sub

End Class
