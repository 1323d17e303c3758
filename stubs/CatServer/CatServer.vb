' Stand-in for the CAT Server, which answers a challenge and issues account links and can't be had.
' It does that server's part with the encoding that CATWinToken reads back
' (clsGlobals.Number2HexString and CClasses.CHexIt.getTheOrgStr).
Public Module CatServer
    Private Const HexDigits As String = "0123456789ABCDEF"

    Public Function Main(ByVal args() As String) As Integer
        If args.Length = 3 AndAlso args(0) = "response" Then
            Console.WriteLine(Response(args(1), args(2)))
        ElseIf args.Length = 7 AndAlso args(0) = "link" Then
            Console.WriteLine(Link(args(1), args(2), args(3), args(4), args(5), args(6)))
        Else
            Console.Error.WriteLine("usage: CatServer response CHALLENGE SD | link PASSWORD SITE ACCOUNT URL SD PWTYPE")
            Return 2
        End If
        Return 0
    End Function

    ''' <summary>The response to type into the C/R dialog: each byte as three decimal digits.</summary>
    Public Function Response(ByVal challenge As String, ByVal sd As String) As String
        Dim result As String = ""
        For Each value As Integer In XorWith(sd, challenge)
            result &= value.ToString("000")
        Next
        Return result
    End Function

    ''' <summary>The program's argument, with sd under password, each byte low nibble first.</summary>
    Public Function Link(ByVal password As String, ByVal site As String, ByVal account As String, ByVal url As String, ByVal sd As String, ByVal pwtype As String) As String
        Dim encoded As String = ""
        For Each value As Integer In XorWith(sd, password)
            encoded &= HexDigits(value Mod 16) & HexDigits(value \ 16)
        Next
        Return "site=" & Uri.EscapeDataString(site) & "&account=" & Uri.EscapeDataString(account) &
            "&url=" & Uri.EscapeDataString(url) & "&sd=" & encoded & "&pwtype=" & pwtype & "&encrypted=true"
    End Function

    ' Each character of text XORed with the key's characters in turn.
    Private Function XorWith(ByVal text As String, ByVal key As String) As Integer()
        Dim values(text.Length - 1) As Integer
        For i As Integer = 0 To text.Length - 1
            values(i) = AscW(text(i)) Xor AscW(key(i Mod key.Length))
        Next
        Return values
    End Function
End Module
