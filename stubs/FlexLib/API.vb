' Stand-in for the radio's client library (FlexLib), written from its callers in this project:
' discovery. The radios on the "network" are those described in the XML file named by the
' environment variable FLEXLIB_RADIOS (see Radios.sample.xml); the file is read again whenever it
' changes, so radios come and go, and their slices with them, as the file says.
Imports System.Threading

Public Class API

    Public Shared ProgramName As String = ""
    Public Shared IsGUI As Boolean = True
    Public Shared RadioList As New List(Of Radio)

    Public Shared Event RadioAdded(radio As Radio)
    Public Shared Event RadioRemoved(radio As Radio)

    Private Shared Discovery As Timer
    Private Shared LastChange As Date = Date.MaxValue
    Private Shared ReadOnly Known As New Dictionary(Of String, Radio)

    Public Shared Sub Init()
        If Discovery Is Nothing Then Discovery = New Timer(AddressOf Discover, Nothing, 0, 100)
    End Sub

    Private Shared Sub Discover(state As Object)
        Dim file As String = Environment.GetEnvironmentVariable("FLEXLIB_RADIOS")
        Dim found As New List(Of XElement)
        Dim stamp As Date = Date.MinValue
        If Not String.IsNullOrEmpty(file) AndAlso IO.File.Exists(file) Then stamp = IO.File.GetLastWriteTimeUtc(file)
        If stamp = LastChange Then Return
        Try
            If stamp <> Date.MinValue Then found = XDocument.Load(file).Root.Elements("Radio").ToList
        Catch ex As Exception
            Return  ' still being written: the next tick reads it
        End Try
        LastChange = stamp

        For Each r As Radio In RadioList.ToArray
            If Not found.Any(Function(x) x.@Serial = r.Serial) Then
                RadioList.Remove(r)
                r.Describe(Nothing)
                RaiseEvent RadioRemoved(r)
            End If
        Next
        For Each x As XElement In found
            Dim r As Radio = RadioList.Find(Function(y) y.Serial = x.@Serial)
            If r Is Nothing Then
                ' A radio that comes back on the network is known again by its serial number.
                If Not Known.TryGetValue(x.@Serial, r) Then r = New Radio With {.Serial = x.@Serial}
                Known(r.Serial) = r
                r.Describe(x)
                RadioList.Add(r)
                RaiseEvent RadioAdded(r)
            Else
                r.Describe(x)
            End If
        Next
    End Sub

End Class
