''' <summary>
''' Holds the shared application object and a reversible encoding: Encode scatters XOR-11 characters
''' among random filler, and Decode reverses it by reading every fourth character.
''' </summary>
Module modGlobals

    Public MyApp As New MyApplication

    Private Function Xor11(ByVal txt As String) As String
        Dim ch As String = ""
        Dim result As String = ""
        For i As Integer = 0 To txt.Length - 1
            ch = txt.Substring(i, 1)
            ' XOR with 11 undoes itself, so the same step both hides and restores a character.
            ch = Chr(Asc(ch) Xor 11)
            result &= ch
        Next
        Return result
    End Function

    Public Function Encode(ByVal code As String) As String
        Dim crypted As String = ""
        Dim c As String = ""
        For i As Integer = 1 To Len(code) * 4
            crypted &= Chr(32 + CInt(Rnd() * 128))
        Next
        For a As Integer = 0 To code.Length - 1
            c = code.Substring(a, 1)
            c = Chr(Asc(c) Xor 11)
            ' Character a lands at 1-based position 4a+1, so "AB" fills positions 1 and 5 of
            ' eight.
            Mid(crypted, a * 4 + 1, 1) = c
        Next
        Return crypted
    End Function

    Public Function Decode(ByVal code As String) As String
        Dim crypted As String = ""
        Dim c As String = ""
        For i As Integer = 0 To Len(code) - 1 Step 4
            crypted &= code.Substring(i, 1)
        Next
        crypted = Xor11(crypted)
        Return crypted
    End Function

End Module
