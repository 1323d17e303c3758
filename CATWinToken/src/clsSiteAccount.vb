''' <summary>
''' PasswordTypes chooses how frmMain builds and formats an OTP, and clsSiteAccount carries one
''' stored account between the Accounts table and the forms.
''' </summary>
Public Enum PasswordTypes
    OTP = 0
    Fixed = 1
    NOTP = 2
End Enum

Public Class clsSiteAccount
    Public Property Site As String
    Public Property Account As String
    Public Property URL As String
    Public Property SD As String = ""
    Public Property OTPLength As Integer
    Public Property PasswordType As Integer
End Class
