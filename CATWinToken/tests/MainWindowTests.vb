''' <summary>
''' Checks frmMain as it starts against the data file: its resources and columns, the order of the
''' accounts, Copy OTP, the URL menu item, the idle close and File &gt; Exit. Accounts are written
''' with StoreAccount before or after the window opens. The waits pump the message loop so that
''' Timer1 can tick.
''' </summary>
Public Class MainWindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub OpensWithItsResourcesAndListsTheAccountsOfTheDataFile()
        StoreAccount("Mail", "bob", "https://mail.example.com", "ABCDEFGH", PasswordTypes.OTP)
        StoreAccount("Bank", "alice", "https://bank.example.com", "12345678", PasswordTypes.NOTP)
        Dim main As frmMain = StartMain()
        Assert.Equal("CAT Windows Soft Token", main.Text)
        Assert.NotNull(main.Icon)
        Assert.NotNull(main.AddSite.Image)
        Assert.Equal(1, main.SmallIcons.Images.Count)
        Assert.Equal({"Site", "User ID", "URL"}, From column As ColumnHeader In main.Sites_Lst.Columns Select column.Text)
        ' GetSitesList orders by site and then by user, so Bank is listed before Mail even though
        ' it was stored second.
        Assert.Equal({"Bank/alice", "Mail/bob"}, ListedSites(main))
        Assert.Equal("https://bank.example.com", main.Sites_Lst.Items(0).SubItems(2).Text)
    End Sub

    <Fact>
    Public Sub CopyOTPPutsTheShownPasswordOnTheClipboard()
        Clipboard.SetText("before")
        Dim main As frmMain = StartMain()
        ' With no account stored, OTP_Txt stays empty, so Copy must leave the clipboard as it was.
        Threading.Thread.Sleep(1100)
        Application.DoEvents()
        main.CopyOTP_PB.PerformClick()
        Assert.Equal("before", Clipboard.GetText())

        StoreAccount("Bank", "alice", "", "ABCDEFGH", PasswordTypes.Fixed)
        ' The refresh selects the only item, which loads its SD; for a Fixed account the next tick
        ' shows that text.
        main.RefreshSitesList()
        WaitFor(Function() main.OTP_Txt.Text <> "")
        main.CopyOTP_PB.PerformClick()
        Assert.Equal("ABCDEFGH", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub URLWithNothingSelectedAsksForAnAccount()
        Dim main As frmMain = StartMain()
        WhenModalOpens(AddressOf PressOK)
        main.OpenSiteURL.PerformClick()
        Assert.Equal({"Please select an acoout to open URL."}, Said)
    End Sub

    <Fact>
    Public Sub URLHandsOnlyAnHttpURLToTheDesktopsOpener()
        Dim opened As String = RecordOpener()
        StoreAccount("Archive", "bob", "ftp://files.example.com", "ABCDEFGH", PasswordTypes.OTP)
        StoreAccount("Bank", "alice", "https://bank.example.com/login?a=1&b=2#top", "12345678", PasswordTypes.NOTP)
        Dim main As frmMain = StartMain()
        ' Archive sorts first, so this click targets the ftp URL, which IsBrowserUrl refuses; only
        ' the https click reaches the opener.
        main.OpenSiteURL.PerformClick()
        main.Sites_Lst.Items(1).Selected = True
        main.OpenSiteURL.PerformClick()
        WaitFor(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).EndsWith(vbLf))
        ' The query and the fragment survive because the URL is passed to xdg-open as one quoted
        ' argument.
        Assert.Equal({"https://bank.example.com/login?a=1&b=2#top"}, IO.File.ReadAllLines(opened))
    End Sub

    <Fact>
    Public Sub TheWindowClosesAfterAMinuteWithoutActivity()
        Dim main As frmMain = StartMain()
        ' Thirty seconds is within the one-minute CloseAfter limit. Two minutes gives a DateDiff
        ' of 2, which is more than 1, so the next tick closes the window.
        LastRefresh = Now.AddSeconds(-30)
        Threading.Thread.Sleep(1100)
        Application.DoEvents()
        Assert.True(main.Visible)
        LastRefresh = Now.AddMinutes(-2)
        WaitFor(Function() main.IsDisposed)
    End Sub

    <Fact>
    Public Sub FileExitClosesTheWindow()
        Dim main As frmMain = StartMain()
        main.ExitToolStripMenuItem.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub
End Class
