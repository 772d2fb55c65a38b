' Stand-in for the radio's client library (FlexLib): a receiver slice, written from its callers in
' this project. Frequencies are in MHz.

Public Class Slice

    Public Event SMeterDataReady(reading As Single)

    Public Property Index As Integer
    Public Property Freq As Double
    Public Property IsTransmitSlice As Boolean
    Public Property Panadapter As Panadapter
    Friend Active As Boolean
    Friend SMeter As Readings

    Friend Sub New(index As Integer, freq As Double, minBandwidth As Double, maxBandwidth As Double)
        Me.Index = index
        Me.Freq = freq
        Panadapter = New Panadapter With {.MinBandwidth = minBandwidth, .MaxBandwidth = maxBandwidth}
    End Sub

    Public ReadOnly Property Letter As String
        Get
            Return Chr(65 + Index)
        End Get
    End Property

    Friend Sub ReadMeter()
        Dim value As Single
        If SMeter.TryNext(value) Then RaiseEvent SMeterDataReady(value)
    End Sub

    Public Overrides Function ToString() As String
        Return Freq.ToString("0.000000", Globalization.CultureInfo.InvariantCulture) & " MHz"
    End Function

End Class
