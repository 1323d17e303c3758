''' <summary>
''' Covers accounts that arrive through a start-up link and through the challenge-response dialog.
''' The link tests either run the real executable under mono or set FirstAccount before frmMain
''' loads. They then read back the Accounts table and the current account. An encrypted link is
''' built with CatServer.Link and has to be unlocked through the InputBox. The challenge tests
''' answer frmAddSite and frmChallengeResponse from timers. The last test pins how responses are
''' encoded and how decrypted SDs are checked.
''' </summary>
Public Class LinkAndChallengeTests
    Inherits ProgramTest

    <Fact>
    Public Sub ALinkPassedToTheProgramAddsThatAccountAtStart()
        Dim link As String = "site=Bank&account=alice&url=https%3A%2F%2Fbank.example.com&sd=abcdefgh&pwtype=2&encrypted=false"
        ' The link is passed as the first command-line argument, which the Startup handler copies
        ' into FirstAccount; the quotes keep it a single argument.
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" + Application.StartupPath + "/CATWinToken.exe"" """ + link + """") With {.UseShellExecute = False})
        Try
            ' The child process writes to the same data file beside the executable, so the test
            ' polls the table and then kills the program whatever the outcome.
            WaitFor(Function() StoredSites().Length > 0, 30)
        Finally
            If Not program.HasExited Then program.Kill()
        End Try
        Assert.Equal({"Bank/alice/https://bank.example.com"}, StoredSites())
        Dim account As New clsSiteAccount With {.Site = "Bank", .Account = "alice"}
        ' GetAccount fills the object that is passed to it, and a new frmMain is made only so that
        ' it can be called.
        Call New frmMain().GetAccount(account)
        ' MainForm_Load upper-cases the link's SD, so the abcdefgh in the link reads back as
        ' ABCDEFGH.
        Assert.Equal("ABCDEFGH", account.SD)
        ' Val turns the link's pwtype=2 into 2, which is PasswordTypes.NOTP.
        Assert.Equal(PasswordTypes.NOTP, CType(account.PasswordType, PasswordTypes))
    End Sub

    <Fact>
    Public Sub AnEncryptedLinkAsksForThePasswordAndAddsTheAccount()
        ' The SD in this link is encrypted under the password "secret", so MainForm_Load must ask
        ' for it.
        FirstAccount = CatServer.Link("secret", "Bank", "alice", "https://bank.example.com", "ABCDEFGH", "0")
        WhenModalOpens(Sub(box)
                           box.Controls.OfType(Of TextBox)().Single().Text = "secret"
                           PressOK(box)
                       End Sub)
        Dim main As frmMain = StartMain()
        ' Only the InputBox appeared, which shows that decryption passed and no error message
        ' followed.
        Assert.Equal({"Add New Account"}, Said)
        Assert.Equal({"Bank/alice"}, ListedSites(main))
        Assert.Equal("ABCDEFGH", currSiteAccount.SD)
        Assert.Equal("Bank", CATWinToken.My.Settings.LastSelectedSite)
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrNoneAddsNothing()
        FirstAccount = CatServer.Link("secret", "Bank", "alice", "https://bank.example.com", "ABCDEFGH", "0")
        WhenModalOpens(Sub(box)
                           box.Controls.OfType(Of TextBox)().Single().Text = "password"
                           ' A wrong password opens a second modal window, the decryption-failure
                           ' MsgBox, and this nested answer dismisses it.
                           WhenModalOpens(AddressOf PressOK)
                           PressOK(box)
                       End Sub)
        Dim main As frmMain = StartMain()
        Assert.Equal({"Add New Account", "Could not decrypt the SD. Account will not be added."}, Said)
        Assert.Empty(StoredSites())
        main.Close()

        ' A cancelled InputBox gives an empty password, so the add is skipped with no message.
        ' Said therefore grows from 2 to 3 entries, the prompt only.
        WhenModalOpens(Sub(box) box.DialogResult = DialogResult.Cancel)
        StartMain()
        Assert.Equal(3, Said.Count)
        Assert.Empty(StoredSites())
    End Sub

    <Fact>
    Public Sub TheServersResponseToTheChallengeFillsTheSecretAndSavesTheAccount()
        Dim main As frmMain = StartMain()
        Dim challenge As String = ""
        WhenModalOpens(Sub(dialog)
                           Dim add As frmAddSite = DirectCast(dialog, frmAddSite)
                           add.WebSite_Txt.Text = "Bank"
                           add.UserID_Txt.Text = "alice"
                           WhenModalOpens(Sub(cr)
                                              Dim challengeResponse As frmChallengeResponse = DirectCast(cr, frmChallengeResponse)
                                              challenge = challengeResponse.txtChallenge.Text
                                              challengeResponse.txtResponse.Text = CatServer.Response(challenge, "abcdefgh")
                                              challengeResponse.pbSave.PerformClick()
                                          End Sub)
                           add.pbChallengeResponse.PerformClick()
                       End Sub)
        main.AddSite.PerformClick()
        Assert.Matches("^[-0-9]{8}$", challenge)
        ' The URL column is empty because the dialog was given only a site and a user ID.
        Assert.Equal({"Bank/alice/"}, StoredSites())
        Assert.Equal("ABCDEFGH", currSiteAccount.SD)
        Assert.Equal("Bank/alice", SelectedSite(main))
    End Sub

    <Fact>
    Public Sub AResponseThatIsNotHexIsRefusedAndTheDialogStaysOpen()
        Dim stillOpen As Boolean
        WhenModalOpens(Sub(cr)
                           Dim challengeResponse As frmChallengeResponse = DirectCast(cr, frmChallengeResponse)
                           ' "300" is refused, so Save shows an error MsgBox and leaves the dialog
                           ' open until pbExit is pressed.
                           challengeResponse.txtResponse.Text = "300"
                           WhenModalOpens(AddressOf PressOK)
                           challengeResponse.pbSave.PerformClick()
                           stillOpen = challengeResponse.Visible
                           challengeResponse.pbExit.PerformClick()
                       End Sub)
        CATWinToken.My.MyProject.Forms.frmChallengeResponse.ShowDialog()
        ' The first entry is the dialog's caption, because a form that is not a MsgBox has no
        ' msgbox_text field.
        Assert.Equal({"frmChallengeResponse", "Could not interpret the enterd Response. Please try again."}, Said)
        Assert.True(stillOpen)
    End Sub

    <Fact>
    Public Sub ResponsesAreReadAsThreeDigitBytesLowNibbleFirst()
        ' Each hex byte has its nibbles swapped and is then written as three decimal digits: 1F
        ' becomes F1 = 241, and 0F becomes F0 = 240.
        Assert.Equal("1F0F", Number2HexString("241240"))
        Assert.Equal("241240", HexString2Number("1F0F"))
        ' Mixed-case hex characters are accepted, while a string that contains a dash is rejected.
        Assert.True(CheckDecryptedSD("ABCdef19"))
        Assert.False(CheckDecryptedSD("ABC-EF19"))
    End Sub
End Class
