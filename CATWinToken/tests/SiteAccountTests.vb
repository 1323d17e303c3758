Imports Cat.Cryptography

''' <summary>
''' Each test sets up records with StoreAccount and drives the real forms. It reads results back
''' through StoredSites, SelectedSite, ListedSites, currSiteAccount and Said, so every assertion
''' checks stored or displayed state rather than internals.
''' </summary>
Public Class SiteAccountTests
    Inherits ProgramTest

    <Fact>
    Public Sub TheLastSelectedAccountIsSelectedAgainAtTheNextStart()
        StoreAccount("Bank", "alice", "", "ABCDEFGH", PasswordTypes.Fixed)
        StoreAccount("Mail", "bob", "", "12345678", PasswordTypes.Fixed)
        Dim main As frmMain = StartMain()
        Assert.Equal("Bank/alice", SelectedSite(main))
        ' Index 1 is chosen because the first start selects Bank/alice at index 0. Mail/bob can
        ' only be selected on the second start if the choice made here outlives closing the form.
        main.Sites_Lst.Items(1).Selected = True
        main.Close()

        main = StartMain()
        Assert.Equal("Mail/bob", SelectedSite(main))
        ' currSiteAccount.SD carries the readable secret of the selected account, so this also
        ' proves the reselection loaded the record's data.
        Assert.Equal("12345678", currSiteAccount.SD)
    End Sub

    <Fact>
    Public Sub AddStoresANewAccountThatTheListShowsAndSelects()
        StoreAccount("Bank", "alice", "", "ABCDEFGH", PasswordTypes.Fixed)
        Dim main As frmMain = StartMain()
        ' The handler runs once the add dialog opens modally. It fills the fields and presses Save
        ' from inside the dialog, so AddSite's click returns only after the save.
        WhenModalOpens(Sub(dialog)
                           Dim add As frmAddSite = DirectCast(dialog, frmAddSite)
                           add.WebSite_Txt.Text = "Mail"
                           add.UserID_Txt.Text = "bob"
                           add.URL_Txt.Text = "https://mail.example.com"
                           add.SD_Txt.Text = "abcd1234"
                           add.rbNOTP.Checked = True
                           add.Save_PB.PerformClick()
                       End Sub)
        main.AddSite.PerformClick()
        Assert.Equal({"Add new Site"}, Said)
        ' StoredSites gives one Site/Account/URL string per record; a record stored without a URL
        ' ends in a bare slash.
        Assert.Equal({"Bank/alice/", "Mail/bob/https://mail.example.com"}, StoredSites())
        Assert.Equal("Mail/bob", SelectedSite(main))
        ' The secret was typed as "abcd1234" and comes back as "ABCD1234", so the add path
        ' upper-cases it. The NOTP radio choice arrives as the account's PasswordType.
        Assert.Equal("ABCD1234", currSiteAccount.SD)
        Assert.Equal(PasswordTypes.NOTP, CType(currSiteAccount.PasswordType, PasswordTypes))
    End Sub

    ''' <summary>
    ''' Each row breaks exactly one input: a blank site, a blank user, a 51-character user ID, or a
    ''' 7-character secret.
    ''' </summary>
    <Theory>
    <InlineData("", "bob", "ABCDEFGH", "Please enter a Web Site title.")>
    <InlineData("Mail", "", "ABCDEFGH", "Please enter a User ID.")>
    <InlineData("Mail", "an user id that is longer than fifty characters 123", "ABCDEFGH", "User ID is limited to 50 characters.")>
    <InlineData("Mail", "bob", "ABCDEFG", "Please enter a valid Secret Data. (8 Chars)")>
    Public Sub AddRefusesWhatItCannotStore(ByVal site As String, ByVal user As String, ByVal sd As String, ByVal message As String)
        ' The form is opened on its own rather than through main.AddSite, so ThisIsAdd is set here
        ' beforehand.
        ThisIsAdd = True
        Dim add As frmAddSite = CATWinToken.My.MyProject.Forms.frmAddSite
        add.Show()
        add.WebSite_Txt.Text = site
        add.UserID_Txt.Text = user
        add.SD_Txt.Text = sd
        ' PressOK dismisses the single refusal message. The form must then stay visible with
        ' nothing stored.
        WhenModalOpens(AddressOf PressOK)
        add.Save_PB.PerformClick()
        Assert.Equal({message}, Said)
        Assert.Empty(StoredSites())
        Assert.True(add.Visible)
    End Sub

    <Fact>
    Public Sub UpdateReplacesTheSelectedAccountsRecord()
        StoreAccount("Bank", "alice", "", "ABCDEFGH", PasswordTypes.Fixed)
        StoreAccount("Mail", "bob", "", "12345678", PasswordTypes.Fixed)
        Dim main As frmMain = StartMain()
        Dim shown As String = ""
        WhenModalOpens(Sub(dialog)
                           Dim update As frmAddSite = DirectCast(dialog, frmAddSite)
                           ' shown records what the dialog was preloaded with. It proves update
                           ' mode fills the fields from the selected record, the first entry,
                           ' Bank/alice.
                           shown = update.WebSite_Txt.Text + "/" + update.UserID_Txt.Text + "/" + update.SD_Txt.Text + "/" + update.rbFixed.Checked.ToString
                           update.UserID_Txt.Text = "carol"
                           update.SD_Txt.Text = "87654321"
                           update.Save_PB.PerformClick()
                       End Sub)
        main.UpdateSite.PerformClick()
        Assert.Equal("Bank/alice/ABCDEFGH/True", shown)
        ' Bank/alice is gone and Bank/carol stands in its place, so the update replaces the record
        ' rather than adding one.
        Assert.Equal({"Bank/carol/", "Mail/bob/"}, StoredSites())
        Assert.Equal("Bank/carol", SelectedSite(main))
        Assert.Equal("87654321", currSiteAccount.SD)
    End Sub

    <Fact>
    Public Sub AnUpdateThatCannotBeStoredKeepsTheOldRecord()
        StoreAccount("Bank", "alice", "https://bank.example.com", "ABCDEFGH", PasswordTypes.Fixed)
        ' Refuses a URL that is too long for its column, as Jet does.
        Assert.Equal("", ExecSQL("CREATE TRIGGER UrlSize BEFORE INSERT ON Accounts WHEN length(NEW.URL) > 255 BEGIN SELECT RAISE(ABORT, 'The field is too small'); END"))
        ' Finally drops the trigger even if the dialog code throws, so later tests do not inherit
        ' it.
        Try
            Dim main As frmMain = StartMain()
            WhenModalOpens(Sub(dialog)
                               Dim update As frmAddSite = DirectCast(dialog, frmAddSite)
                               update.URL_Txt.Text = "https://bank.example.com/" + New String("a"c, 300)
                               ' The nested handler answers the error box that Save raises. Exit
                               ' then closes the update dialog so UpdateSite's click can return.
                               WhenModalOpens(AddressOf PressOK)
                               update.Save_PB.PerformClick()
                               update.Exit_PB.PerformClick()
                           End Sub)
            main.UpdateSite.PerformClick()
        Finally
            ExecSQL("DROP TRIGGER UrlSize")
        End Try
        ' The refusal is the second entry of Said. The Reason text after it comes from the store
        ' and is not checked.
        Assert.StartsWith("Site Account could not be added. Reason: ", Said(1))
        ' The trigger aborts the update's insert, yet the old row with its URL is still there.
        Assert.Equal({"Bank/alice/https://bank.example.com"}, StoredSites())
        Dim account As New clsSiteAccount With {.Site = "Bank", .Account = "alice"}
        ' A fresh frmMain reads the record back, confirming its secret is unchanged as well.
        Call New frmMain().GetAccount(account)
        Assert.Equal("ABCDEFGH", account.SD)
    End Sub

    <Fact>
    Public Sub RemoveDeletesTheSelectedAccountOnceConfirmed()
        StoreAccount("Bank", "alice", "", "ABCDEFGH", PasswordTypes.Fixed)
        StoreAccount("Mail", "bob", "", "12345678", PasswordTypes.Fixed)
        Dim main As frmMain = StartMain()
        ' Cancel on the confirmation leaves both records. OK on the next attempt removes the
        ' selected Bank/alice, both from the store and from the list.
        WhenModalOpens(Sub(box) box.DialogResult = DialogResult.Cancel)
        main.RemoveSite.PerformClick()
        Assert.Equal(2, StoredSites().Length)

        WhenModalOpens(AddressOf PressOK)
        main.RemoveSite.PerformClick()
        Assert.Equal({"Mail/bob/"}, StoredSites())
        Assert.Equal({"Mail/bob"}, ListedSites(main))
    End Sub

    <Fact>
    Public Sub RemovingAnAccountThatIsNotThereIsNoError()
        ' Nothing was stored, so the removal finds no row; it still returns True with an empty
        ' ErrorMsg.
        Dim manager As New clsSiteManager With {.SiteAccount = New clsSiteAccount With {.Site = "Bank", .Account = "alice"}}
        Assert.True(manager.RemoveSiteAccount())
        Assert.Equal("", manager.ErrorMsg)
    End Sub

    <Fact>
    Public Sub AFailedStoreSaysWhy()
        ' With DBLocation naming a file that does not exist, the store cannot be opened.
        ' AddSiteAccount then returns False and puts a reason in ErrorMsg.
        DBLocation = Application.StartupPath + "\missing.dat"
        Dim manager As New clsSiteManager With {.SiteAccount = New clsSiteAccount With {.Site = "Bank", .Account = "alice", .SD = "ABCDEFGH"}}
        Assert.False(manager.AddSiteAccount())
        Assert.NotEqual("", manager.ErrorMsg)
    End Sub

    <Fact>
    Public Sub TheClockBoxShowsThePasswordOfTheSelectedAccount()
        StoreAccount("Fixed", "f", "", "ABCDEFGH", PasswordTypes.Fixed)
        StoreAccount("NOTP", "n", "", "ABCDEFGH", PasswordTypes.NOTP)
        StoreAccount("OTP", "o", "", "ABCDEFGH", PasswordTypes.OTP)
        Dim main As frmMain = StartMain()
        Dim secret As New SecretData("ABCDEFGH")
        ' shown selects an entry, clears OTP_Txt and waits until the box is filled again, so the
        ' value read belongs to that entry.
        Dim shown = Function(index As Integer)
                        main.Sites_Lst.Items(index).Selected = True
                        main.OTP_Txt.Text = ""
                        WaitFor(Function() main.OTP_Txt.Text <> "")
                        Return main.OTP_Txt.Text
                    End Function
        Assert.Equal("ABCDEFGH", shown(0))
        Assert.Matches("^[0-9]{6}$", shown(1))
        ' The code may have been made in the previous minute, so both the current value and the
        ' one a minute earlier are accepted. NOTP gives six digits from CreateOtp(3, 2); OTP gives
        ' lowercase hex from CreateOtp(3, 0).
        Assert.Contains(shown(1), {secret.CreateOtp(3, 2).GetSpecialNumericValue(6), secret.CreateOtp(Date.UtcNow.AddMinutes(-1), 3, 2).GetSpecialNumericValue(6)})
        Assert.Matches("^[0-9a-f]{6}$", shown(2))
        Assert.Contains(shown(2), {secret.CreateOtp(3, 0).HexString.ToLower, secret.CreateOtp(Date.UtcNow.AddMinutes(-1), 3, 0).HexString.ToLower})
    End Sub

    <Fact>
    Public Sub TheSecretIsStoredEncrypted()
        StoreAccount("Bank", "alice", "", "ABCDEFGH", PasswordTypes.Fixed)
        Dim account As New clsSiteAccount With {.Site = "Bank", .Account = "alice"}
        Dim main As New frmMain
        ' Under a different currPW the stored secret reads back as something else, so the stored
        ' value depends on currPW and is not the plain text.
        currPW = "other"
        main.GetAccount(account)
        Assert.NotEqual("ABCDEFGH", account.SD)
        currPW = ""
        main.GetAccount(account)
        Assert.Equal("ABCDEFGH", account.SD)

        ' A non-ASCII site, account and secret check that the stored round trip keeps characters
        ' beyond ASCII.
        StoreAccount("Café", "zoë", "", "ÉBCDEFGH", PasswordTypes.Fixed)
        account = New clsSiteAccount With {.Site = "Café", .Account = "zoë"}
        main.GetAccount(account)
        Assert.Equal("ÉBCDEFGH", account.SD)
    End Sub
End Class
