''' <summary>
''' Event data classes: one carries a fatal error message, the other a slice and band.
''' </summary>
Public Class FatalErrorEventArgs
    Inherits EventArgs

    Public Property Message As String

End Class

Public Class TransmitSliceBandChangedEventArgs
    Inherits EventArgs

    Public Property Slice As String

    Public Property Band As String

End Class
