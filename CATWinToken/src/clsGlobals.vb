Imports System.IO
Imports System.Security.Cryptography
Module clsGlobals
    Public ThisIsAdd As Boolean
    ''' <summary>
    ''' Jet database file beside the executable, used as the data source by ExecSQL.
    ''' </summary>
    Public DBLocation As String = Application.StartupPath + "\CATPDB.dat"
    ''' <summary>
    ''' Passphrase that GetKey trims or pads into the 8-character file key.
    ''' </summary>
    Public currPW As String = ""
    Public SDlen As Integer = 8 'SD Length is always 8
    Public MaxTries As Integer = 3
    Public VTCheckFailed As Boolean = False
    Public LastRefresh As Date = Now
    Public FirstAccount As String = ""
    Public currSiteAccount As New clsSiteAccount

    ''' <summary>
    ''' DES-decrypts sInputFilename into the text file sOutputFilename, using the ASCII bytes of
    ''' sKey as both key and IV, so sKey must be 8 ASCII characters (as GetKey produces); returns 0
    ''' on success and 1 on any exception.
    ''' </summary>
    Public Function DecryptFile(ByVal sInputFilename As String, _
    ByVal sOutputFilename As String, _
    ByVal sKey As String) As Integer

        Dim fsInput As System.IO.FileStream = Nothing
        Dim DES As New System.Security.Cryptography.DESCryptoServiceProvider
        Dim desencrypt As ICryptoTransform
        Dim cryptostream As CryptoStream
        Dim sioutfile As StreamWriter
        Dim Result As Integer = 0
        Try
            DES.Key = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)
            DES.IV = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)

            'Create the file streams to handle the input and output files. 
            fsInput = New System.IO.FileStream(sInputFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            'Create variables to help with read and write. 
            desencrypt = DES.CreateDecryptor() 'Creates the decryptor object. 
            cryptostream = New CryptoStream(fsInput, desencrypt, CryptoStreamMode.Read) 'Creates the cryptostream object. 
            Dim sDecrypted As String = New StreamReader(cryptostream).ReadToEnd() 'decrypts before the output file is made, so a wrong key leaves none.
            sioutfile = New StreamWriter(sOutputFilename) 'creates the output file for decrypted data.
            sioutfile.Write(sDecrypted) 'copies decrypted datamto output file.
            sioutfile.Flush()
            sioutfile.Close()
            fsInput.Close()
        Catch ex As Exception
            Result = 1
            If fsInput IsNot Nothing Then fsInput.Close() 'a wrong key fails while reading: release the input file.
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Counterpart of DecryptFile: reads the whole input into memory, then writes it DES-encrypted
    ''' with sKey's ASCII bytes as key and IV; returns 0 on success and 1 on any exception.
    ''' </summary>
    Public Function EncryptFile(ByVal sInputFilename As String, ByVal sOutputFilename As String, ByVal sKey As String) As Integer

        Dim Result As Integer = 0
        Try
            Dim fsInput As New System.IO.FileStream(sInputFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim fsOutput As New System.IO.FileStream(sOutputFilename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider
            des.Key = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)
            des.IV = System.Text.ASCIIEncoding.ASCII.GetBytes(sKey)

            Dim desencrypt As ICryptoTransform = des.CreateEncryptor
            Dim cryptostream As CryptoStream
            cryptostream = New CryptoStream(fsOutput, desencrypt, CryptoStreamMode.Write)

            Dim bytearrayinput(fsInput.Length - 1) As Byte
            fsInput.Read(bytearrayinput, 0, bytearrayinput.Length)

            cryptostream.Write(bytearrayinput, 0, bytearrayinput.Length)

            ' Closing the CryptoStream writes the final padded block, so it must come before the
            ' output stream is released.
            cryptostream.Close()
            fsInput.Close()
            fsOutput.Close()
        Catch ex As Exception
            Result = 1
        End Try
        Return Result

    End Function

    ''' <summary>
    ''' Forces currPW to exactly 8 characters for DES: longer values are truncated and shorter ones
    ''' are padded from the digit sequence, so 'abc' becomes 'abc12345'.
    ''' </summary>
    Public Function GetKey() As String
        GetKey = currPW
        If currPW.Length > 8 Then GetKey = Mid(currPW, 1, 8)
        If currPW.Length < 8 Then GetKey = currPW & Mid("12345678", 1, 8 - currPW.Length)
    End Function
    ''' <summary>
    ''' Fixes Key to exactly 50 characters: longer values are truncated and shorter ones are
    ''' right-padded with spaces, so 'abc' gains 47 spaces.
    ''' </summary>
    Public Function VTKey(ByVal Key As String) As String
        VTKey = Key
        If Key.Length > 50 Then VTKey = Mid(Key, 1, 50)
        If Key.Length < 50 Then VTKey = Key & Mid("                                                   ", 1, 50 - Key.Length)
    End Function

    ''' <summary>
    ''' Returns cryptographically random non-zero bytes as Base64; New Byte(length) allocates
    ''' length+1 bytes, so length 8 gives 9 bytes and a 12-character string; zero or negative length
    ''' returns Nothing.
    ''' </summary>
    Public Function CreateRandomString(ByVal length As Integer) As String
        Dim random As RandomNumberGenerator = New RNGCryptoServiceProvider()
        If length <= 0 Then Return Nothing
        Dim buff As Byte() = New Byte(length) {}
        random.GetNonZeroBytes(buff)
        Return Convert.ToBase64String(buff)
    End Function

    Public Function ExecSQL(ByVal strSQL As String, ByVal ParamArray values() As Object) As String
        ' Excutes what ever SQL you send to it, with values for its "?" placeholders in order
        'Return string is Empty if there were no error
        'Retrun string will contain Error message when thereis an error.
        Dim dbconn As New System.Data.OleDb.OleDbConnection( _
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DBLocation + _
                ";Persist Security Info=False")
        Dim dbcomm As New System.Data.OleDb.OleDbCommand(strSQL, dbconn)
        ' OleDb binds each '?' by position and ignores the name, so values must follow the
        ' placeholder order in strSQL.
        For Each value As Object In values
            dbcomm.Parameters.AddWithValue("?", value)
        Next
        Try
            dbconn.Open()
            dbcomm.ExecuteNonQuery()
            dbconn.Close()
        Catch ex As Exception
            dbconn.Close()
            Return ex.Message
        End Try
        Return ""
    End Function


    ''' <summary>
    ''' Converts each character code to uppercase hex without zero padding, so 'A' gives '41' but a
    ''' code below 16 gives one digit, and the output length is not always twice the input length.
    ''' </summary>
    Public Function Data_Hex_Asc(ByVal Data As String) As String
        ' Takes Data as Variable of length 8 and turns it into HEX
        Dim strHex As String = ""
        Data_Hex_Asc = ""
        While Data.Length > 0
            strHex = Hex(Asc(Data.Substring(0, 1)))
            Data = Data.Substring(1, Data.Length - 1)
            Data_Hex_Asc = Data_Hex_Asc + strHex
        End While
    End Function

    ''' <summary>
    ''' Reads two characters at a time, treating the first as the low digit and the second as the
    ''' high digit, and writes each pair as a 3-digit decimal: '1A' gives 1 + 10*16 = 161, written
    ''' '161'; an odd input length makes Substring throw on the last pair.
    ''' </summary>
    Public Function HexString2Number(ByVal strInp As String) As String
        ' Takes Data as Variable of length 8 and turns it into 3 digit Numbers
        Dim strHexChar As String = "0123456789abcdefghijklmnopqrstuvwxyz".ToUpper()
        Dim i As Integer
        Dim strOut As String = ""
        For i = 1 To strInp.Length Step 2
            strOut = strOut & Format(InStr(strHexChar, strInp.Substring(i - 1, 1).ToUpper) - 1 + (InStr(strHexChar, strInp.Substring(i, 1).ToUpper) - 1) * 16, "000")
        Next
        Return strOut
    End Function

    ''' <summary>
    ''' Inverse of HexString2Number: each 3-digit group becomes two characters, low digit first, so
    ''' '161' gives 161 Mod 16 = 1 and Int(161/16) = 10, that is '1A'; the length must be a multiple
    ''' of 3.
    ''' </summary>
    Public Function Number2HexString(ByVal strInp As String) As String

        Dim i, l As Integer
        Dim strHexChar As String = "0123456789abcdefghijklmnopqrstuvwxyz".ToUpper()
        Dim StrOut As String = ""
        l = 0
        Dim str1, str2 As String

        str1 = ""
        str2 = ""

        For i = 0 To strInp.Length - 1 Step 3
            l = Val(strInp.Substring(i, 3))
            str1 = strHexChar.Substring(l Mod 16, 1)
            str2 = strHexChar.Substring(Int(l / 16), 1)


            StrOut = StrOut & str1 & str2
        Next
        Number2HexString = StrOut
    End Function

    ''' <summary>
    ''' Returns True only if every character, ignoring case, is a digit or a letter a to z; an empty
    ''' string passes.
    ''' </summary>
    Public Function CheckDecryptedSD(ByVal strSD As String) As Boolean
        Dim strHexChar As String = "0123456789abcdefghijklmnopqrstuvwxyz"
        For i = 0 To strSD.Length - 1
            If strHexChar.IndexOf(strSD.ToLower.Substring(i, 1)) < 0 Then Return False
        Next
        Return True
    End Function
   
End Module
