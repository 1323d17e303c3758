Public Class clsSiteManager
    Public Property SiteAccount As clsSiteAccount
    Public Property ErrorMsg As String = ""

    ''' <summary>
    ''' Stores SiteAccount with its SD encrypted under GetKey(); False with ErrorMsg set when it fails.
    ''' </summary>
    Public Function AddSiteAccount() As Boolean
        Dim encReq As New clsCrypto
        ErrorMsg = ExecSQL("INSERT INTO Accounts (WebSiteTitle, UserID, URL, SD, OTPLength, PWType) VALUES (?, ?, ?, ?, ?, ?)", _
            SiteAccount.Site, SiteAccount.Account, SiteAccount.URL, encReq.EncryptTripleDES(SiteAccount.SD, GetKey()), _
            SiteAccount.OTPLength, SiteAccount.PasswordType)
        Return ErrorMsg.Length = 0
    End Function

    ''' <summary>
    ''' Deletes the rows of SiteAccount's Site and Account; a row that is not there is no error.
    ''' </summary>
    Public Function RemoveSiteAccount() As Boolean
        ErrorMsg = ExecSQL("DELETE FROM Accounts WHERE WebSiteTitle = ? AND UserID = ?", SiteAccount.Site, SiteAccount.Account)
        Return ErrorMsg.Length = 0
    End Function

    ''' <summary>
    ''' One item an account: the site, then the user ID and the URL. The last selected account is
    ''' Selected.
    ''' </summary>
    Public Function GetSitesList() As ListView
        Dim LV As New ListView
        Dim cnConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DBLocation + ";Persist Security Info=False")
        Dim cmdSelectAccounts As New OleDb.OleDbCommand("SELECT WebSiteTitle, UserID, URL FROM Accounts ORDER BY WebSiteTitle, UserID", cnConnection)
        cnConnection.Open()
        Dim rdrData As OleDb.OleDbDataReader = cmdSelectAccounts.ExecuteReader()
        While rdrData.Read()
            Dim LI As ListViewItem = LV.Items.Add(rdrData("WebSiteTitle").ToString)
            LI.SubItems.Add(rdrData("UserID").ToString)
            LI.SubItems.Add(rdrData("URL").ToString)
            LI.Selected = LI.Text = My.Settings.LastSelectedSite AndAlso LI.SubItems(1).Text = My.Settings.LastSelectedUserId
        End While
        rdrData.Close()
        cmdSelectAccounts.Dispose()
        cnConnection.Close()
        Return LV
    End Function
End Class
