' Stand-in for the CClasses library, whose code can't be had. It holds the one member that
' CATWinToken calls, written from its callers: the decoding of a CAT Server response or an
' encrypted link's sd.
Public Class CHexIt

    ''' <summary>
    ''' Each pair of characters of hexText is one byte, the first character its low nibble and the
    ''' second its high nibble; each byte XORed with the key's characters in turn gives one
    ''' character of the result. A character that is not a hex digit throws.
    ''' </summary>
    Public Shared Function getTheOrgStr(ByVal hexText As String, ByVal key As String) As String
        Dim result As New System.Text.StringBuilder()
        For i As Integer = 0 To hexText.Length \ 2 - 1
            Dim value As Integer = Nibble(hexText(2 * i)) + 16 * Nibble(hexText(2 * i + 1))
            result.Append(ChrW(value Xor AscW(key(i Mod key.Length))))
        Next
        Return result.ToString()
    End Function

    Private Shared Function Nibble(ByVal digit As Char) As Integer
        Nibble = "0123456789ABCDEF".IndexOf(Char.ToUpperInvariant(digit))
        If Nibble < 0 Then Throw New FormatException("Not a hex digit: " & digit)
    End Function

End Class
