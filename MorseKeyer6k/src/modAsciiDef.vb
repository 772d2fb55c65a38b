''' <summary>The characters the keyer can send, with the prosign each one stands for.</summary>
Module modAsciiDef

    Friend Sub InitASCII()
        Dim Characters As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789 !@$&()-_=+;:',./?"
        ReDim MorseCode(Characters.Length - 1)
        For i As Integer = 0 To Characters.Length - 1
            MorseCode(i).Character = Characters(i)
            MorseCode(i).Prosign = ""
            For Each Code As String In {"\AR", "\BK", "\BT", "\DN", "\KN", "\SK"}
                If Prosign(Code) = Characters(i) Then MorseCode(i).Prosign = Code
            Next
        Next
    End Sub

End Module
