Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' Encrypts and decrypts strings with TripleDES, keyed by the MD5 hash of a passphrase; on failure
''' a method returns an empty string and keeps the exception text in ErrorMessage.
''' </summary>
Public Class clsCrypto
    ''' <summary>
    ''' Holds the message of the most recent failure; a later successful call does not clear it.
    ''' </summary>
    Dim myErrorMSG As String

    Public Sub New()
        myErrorMSG = ""
    End Sub

    Public ReadOnly Property ErrorMessage
        Get
            Return myErrorMSG
        End Get
    End Property

    Public Function EncryptTripleDES(ByVal sIn As String, ByVal Key As String) As String
        Dim DES As New TripleDESCryptoServiceProvider
        Dim MD5 As New MD5CryptoServiceProvider

        Try
            ' MD5 gives 16 bytes, which TripleDES accepts as a two-part key; ECB uses no IV, so
            ' the same input and key always give the same Base64 output.
            DES.Key = MD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(Key))
            DES.Mode = CipherMode.ECB

            Dim DESEncrypter As ICryptoTransform = DES.CreateEncryptor
            Dim Buffer As Byte() = Encoding.UTF8.GetBytes(sIn)
            EncryptTripleDES = Convert.ToBase64String(DESEncrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
        Catch ex As Exception
            myErrorMSG = ex.Message
            EncryptTripleDES = ""
        End Try

    End Function

    Public Function DecryptTripleDES(ByVal sOut As String, ByVal PWLen As Integer, ByVal Key As String) As String
        Dim DES As New TripleDESCryptoServiceProvider
        Dim MD5 As New MD5CryptoServiceProvider

        Try
            DES.Key = MD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(Key))
            DES.Mode = CipherMode.ECB
            Dim DESDecrypter As ICryptoTransform = DES.CreateDecryptor
            Dim Buffer As Byte() = Convert.FromBase64String(sOut)
            ' The plaintext is cut to its first PWLen characters; if PWLen is larger than the
            ' decrypted text, Substring throws and an empty string is returned.
            DecryptTripleDES = Encoding.UTF8.GetString(DESDecrypter.TransformFinalBlock(Buffer, 0, Buffer.Length)).Substring(0, PWLen)
        Catch ex As Exception
            myErrorMSG = ex.Message
            DecryptTripleDES = ""
        End Try

    End Function
End Class
