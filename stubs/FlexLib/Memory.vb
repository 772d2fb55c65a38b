' Stand-in for the radio's client library (FlexLib): a radio memory, written from its callers in
' this project. A new one asks the radio for a memory; its Index stays -1 until the radio answers.

Public Class Memory

    Private ReadOnly Radio As Radio

    Public Property Index As Integer = -1
    Public Property Owner As String
    Public Property Group As String
    Public Property Freq As Double
    Public Property Name As String
    Public Property Mode As String
    Public Property [Step] As Integer
    Public Property OffsetDirection As FMTXOffsetDirection
    Public Property RepeaterOffset As Double
    Public Property ToneMode As FMToneMode
    Public Property ToneValue As Double
    Public Property RXFilterLow As Integer
    Public Property RXFilterHigh As Integer
    Public Property SquelchOn As Boolean
    Public Property SquelchLevel As Integer
    Public Property RTTYMark As Integer
    Public Property RTTYShift As Integer
    Public Property DIGLOffset As Integer
    Public Property DIGUOffset As Integer

    Public Sub New(radio As Radio, n As Integer)
        Me.Radio = radio
        radio.CreateMemory(Me)
    End Sub

    Public Sub Remove()
        Radio.RemoveMemory(Me)
    End Sub

End Class
