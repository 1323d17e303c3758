''' <summary>
''' Shows one-time passwords for site accounts stored in a data file next to the executable. Loading
''' checks that the file exists, imports an account passed as a query string when there is one
''' (asking for a password if its secret is encrypted), then fills the list. Selecting a row copies
''' its site, user ID and URL into the shared currSiteAccount, and GetAccount fills in its secret
''' and settings from the file. Each timer tick builds and shows the password from that account. The
''' activity handlers reset the shared LastRefresh, and the tick closes the form once the idle time
''' in minutes exceeds CloseAfter.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Idle limit in minutes. The tick requires the minute difference to be strictly greater, so a
    ''' value of 1 closes the form only at a difference of 2 or more.
    ''' </summary>
    Private CloseAfter As Integer = 1

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
#Region "Aplication Specific Methods"

    ''' <summary>
    ''' The box is cleared first, so it stays blank when the account has no secret or the password
    ''' cannot be built. The idle check below runs on every tick either way.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Clock_Grp.Text = Format(Now(), " dd MMM yy  HH:mm:ss")
        OTP_Txt.Text = ""
        If currSiteAccount.SD.Length > 0 Then
            Try
                Dim OTP As Cat.Cryptography.Otp
                Dim FormattedOTP As String
                Dim SecData As New Cat.Cryptography.SecretData(System.Text.Encoding.UTF8.GetBytes(currSiteAccount.SD))

                ' The length argument is half of OTPLength, so the default length of 6 passes 3.
                OTP = SecData.CreateOtp(currSiteAccount.OTPLength / 2, currSiteAccount.PasswordType)

                ' The type picks the format: Fixed gives plain text, NOTP gives a number of
                ' OTPLength digits, and every other value gives lowercase hex.
                Select Case (currSiteAccount.PasswordType)
                    Case PasswordTypes.Fixed 'Text
                        FormattedOTP = OTP.GetString
                    Case PasswordTypes.NOTP 'Numeric
                        FormattedOTP = OTP.GetSpecialNumericValue(currSiteAccount.OTPLength)
                    Case Else 'HexaDecimal
                        FormattedOTP = OTP.HexString.ToLower
                End Select

                OTP_Txt.Text = FormattedOTP

                ' The bar shows the current second, 0 to 59. If this assignment throws, the
                ' password above has already been shown.
                PBar.Value = Val(Microsoft.VisualBasic.Format(Now, "ss"))
            Catch ex As Exception
                ' Errors are kept only in a local variable and are not reported.
                Dim errmsg As String = ex.Message
            End Try
        End If
        If DateDiff(DateInterval.Minute, LastRefresh, Now()) > CloseAfter Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' This and the GotFocus, KeyDown and LostFocus handlers count as activity and restart the idle
    ''' timeout.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        LastRefresh = Now()
    End Sub

    Private Sub MainForm_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        LastRefresh = Now()
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        LastRefresh = Now()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LastRefresh = Now()
        ' GetAccount builds its connection string from DBLocation, so this must be set before any
        ' account is selected.
        DBLocation = Application.StartupPath + "\CATPDB.dat"
        If IO.File.Exists(DBLocation) = False Then
            ' End stops the whole process at once, so nothing after this runs.
            MsgBox("Could not find: " + DBLocation + vbCrLf + "The application can not start.", MsgBoxStyle.Critical, "Data file not found")
            End
        End If
        'Add an account if a url was passed
        If FirstAccount.Length > 0 Then
            LastRefresh = Now()
            Dim NewAccount As clsSiteAccount
            Dim QS As System.Collections.Specialized.NameValueCollection
            Dim AddIt As Boolean
            Dim SM As New clsSiteManager
            ' FirstAccount is read as a query string with the keys site, account, url, sd, pwtype
            ' and encrypted, for example "site=A&account=b&sd=...&pwtype=1".
            QS = System.Web.HttpUtility.ParseQueryString(FirstAccount)
            NewAccount = New clsSiteAccount
            NewAccount.Site = QS("site")
            NewAccount.Account = QS("account")
            NewAccount.URL = QS("url")
            NewAccount.SD = QS("sd").ToUpper
            ' Imported accounts always get a password length of 6.
            NewAccount.OTPLength = 6
            NewAccount.PasswordType = Val(QS("pwtype"))
            AddIt = True
            If LCase(QS("encrypted")) = "true" Then
                ' The box is prefilled with currPW. Cancelling returns an empty string, and then
                ' the account is not added.
                Dim PW As String = InputBox("The Account to be added is encrypted. Please enter the Password:", "Add New Account", currPW)
                If PW.Length > 0 Then
                    Dim DecSD As String = CClasses.CHexIt.getTheOrgStr(NewAccount.SD, PW)
                    ' The decrypted value replaces the secret only if CheckDecryptedSD accepts it.
                    If CheckDecryptedSD(DecSD) Then
                        NewAccount.SD = DecSD
                    Else
                        MsgBox("Could not decrypt the SD. Account will not be added.")
                        AddIt = False
                    End If
                Else
                    AddIt = False
                End If
            End If
            If AddIt Then
                SM.SiteAccount = NewAccount
                ' Removing first lets an import replace an existing entry. A failed removal is
                ' ignored, so a new account still goes on to be added.
                SM.RemoveSiteAccount()
                SM.SiteAccount = NewAccount
                If SM.AddSiteAccount() = False Then
                    MsgBox("Site Account could not be added. Reason: " + SM.ErrorMsg)
                    ' The list is filled again; returning skips saving this account as the last selected.
                    RefreshSitesList()
                    Exit Sub
                End If
                ' Reached only after a successful add. The settings are saved at once.
                My.Settings.LastSelectedSite = NewAccount.Site
                My.Settings.LastSelectedUserId = NewAccount.Account
                My.Settings.Save()
            End If
        End If
        'Refresh list
        RefreshSitesList()

    End Sub

    ''' <summary>
    ''' Clear also removes the columns, so they are added again on each refresh. Rows are copied
    ''' from the manager's list along with its selection state. If nothing ends up selected, the
    ''' first row is selected, which raises the selection handler and loads that account.
    ''' </summary>
    Public Sub RefreshSitesList()
        Sites_Lst.Clear()

        Sites_Lst.Columns.Add("Site", 70, HorizontalAlignment.Left)
        Sites_Lst.Columns.Add("User ID", 70, HorizontalAlignment.Left)
        Sites_Lst.Columns.Add("URL", 130, HorizontalAlignment.Left)

        Try
            Dim SM As New clsSiteManager
            Dim LV As ListViewItem
            For Each LI As ListViewItem In SM.GetSitesList.Items
                LV = New ListViewItem
                LV.Text = LI.Text
                LV.ImageIndex = 0
                ' Each source row must have at least three columns. A shorter row throws, and the
                ' catch keeps only the rows copied before it.
                LV.SubItems.Add(LI.SubItems(1).Text)
                LV.SubItems.Add(LI.SubItems(2).Text)
                If LI.Selected Then LV.Selected = LI.Selected
                Sites_Lst.Items.Add(LV)
            Next
            Sites_Lst.Refresh()
        Catch ex As Exception
            Dim errmsg As String
            errmsg = ex.Message
        End Try
        'If selected item is none and if there are items in the list
        ' then select the first item
        If Sites_Lst.SelectedItems.Count = 0 And Sites_Lst.Items.Count > 0 Then
            Sites_Lst.Items(0).Selected = True
        End If
    End Sub

    Private Sub Sites_Lst_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sites_Lst.DoubleClick
        Try
            ' Only absolute http or https URLs are opened.
            If Not IsBrowserUrl(currSiteAccount.URL) Then Exit Sub
            Dim proc As New Process
            proc.StartInfo.FileName = currSiteAccount.URL
            ' Mono on Unix does not hand a shell execute on to the desktop's opener: run xdg-open.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                proc.StartInfo.FileName = "xdg-open"
                proc.StartInfo.Arguments = """" + currSiteAccount.URL + """"
            End If
            proc.StartInfo.UseShellExecute = True
            proc.Start()

        Catch ex As Exception

        End Try
    End Sub
    Private Sub Sites_Lst_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Sites_Lst.DragDrop
        Dim str As String
        If e.Data.GetDataPresent(DataFormats.Html) = True Then
            str = e.Data.GetData(DataFormats.Html).ToString
        Else
            str = ""
        End If

    End Sub

    ''' <summary>
    ''' Only HTML drags show the link cursor. Every other drag is refused.
    ''' </summary>
    Private Sub Sites_Lst_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Sites_Lst.DragEnter
        If e.Data.GetDataPresent(DataFormats.Html) = True Then
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' currSiteAccount is changed in place, and the next timer tick reads it.
    ''' </summary>
    Private Sub Sites_Lst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sites_Lst.SelectedIndexChanged
        Dim LV As New ListViewItem
        'If no item selected then get out
        If Sites_Lst.SelectedItems.Count = 0 Then Exit Sub
        Try
            LV = Sites_Lst.SelectedItems(0)
            currSiteAccount.Site = LV.Text
            currSiteAccount.Account = LV.SubItems(1).Text
            currSiteAccount.URL = LV.SubItems(2).Text
            'decrypt the SD of selected account
            GetAccount(currSiteAccount)
            'Save these in last user settings
            My.Settings.LastSelectedSite = LV.Text
            My.Settings.LastSelectedUserId = LV.SubItems(1).Text
            My.Settings.Save()
        Catch ex As Exception
            Dim errmsg As String
            errmsg = ex.Message
        End Try
    End Sub

#End Region

#Region "Menu Item Actions"
    ''' <summary>
    ''' Removes whatever account was last loaded into currSiteAccount, then rebuilds the list.
    ''' </summary>
    Private Sub RemoveSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveSite.Click
        If Sites_Lst.SelectedItems.Count = 0 Then
            MsgBox("Please select an acoout to remove.", MsgBoxStyle.Exclamation, "Remove Account")
            Exit Sub
        End If
        If MsgBox("You are about to remove the selected Site/Account. Please press OK to continue", MsgBoxStyle.OkCancel, "Remove Site") = MsgBoxResult.Ok Then
            Dim SM As New clsSiteManager
            SM.SiteAccount = currSiteAccount
            If SM.RemoveSiteAccount() = False Then
                MsgBox("Could not remove site. Reason: " + SM.ErrorMsg)
            End If

            RefreshSitesList()
        End If
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAboutBox.ShowDialog()
    End Sub

    Private Sub MainForm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        LastRefresh = Now()
    End Sub

    Private Sub AddSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddSite.Click
        ' Shared flag set just before the modal dialog opens: True for add, False for update.
        ThisIsAdd = True
        frmAddSite.ShowDialog()
    End Sub

    Private Sub UpdateSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateSite.Click
        ' Update needs a selected row, because the form works on the loaded currSiteAccount.
        If Sites_Lst.SelectedItems.Count = 0 Then
            MsgBox("Please select an acoout to Update.", MsgBoxStyle.Exclamation, "Update Account")
            Exit Sub
        End If
        ThisIsAdd = False
        frmAddSite.ShowDialog()
    End Sub

    Private Sub OpenSiteURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenSiteURL.Click
        If Sites_Lst.SelectedItems.Count = 0 Then
            MsgBox("Please select an acoout to open URL.", MsgBoxStyle.Exclamation, "Opne URL")
            Exit Sub
        End If
        Try
            If Not IsBrowserUrl(currSiteAccount.URL) Then Exit Sub
            Dim proc As New Process
            proc.StartInfo.FileName = currSiteAccount.URL
            ' Mono on Unix does not hand a shell execute on to the desktop's opener: run xdg-open.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                proc.StartInfo.FileName = "xdg-open"
                proc.StartInfo.Arguments = """" + currSiteAccount.URL + """"
            End If
            proc.StartInfo.UseShellExecute = True
            proc.Start()
        Catch ex As Exception

        End Try
    End Sub

    Private Function IsBrowserUrl(ByVal url As String) As Boolean
        Dim target As Uri = Nothing
        If String.IsNullOrEmpty(url) Then Return False
        If Not Uri.TryCreate(url, UriKind.Absolute, target) Then Return False
        Return target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps
    End Function

    Private Sub CopyOTP_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyOTP_PB.Click
        ' Clipboard.SetText throws on an empty string, so nothing is copied when no password is
        ' shown.
        If OTP_Txt.Text.Length > 0 Then
            Clipboard.SetText(OTP_Txt.Text)
        End If
    End Sub


    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The 2.5 factor leaves a right margin wider than the left one. For a form width of 400
        ' and Left of 10, the width is 375.
        Sites_Lst.Width = Me.Width - 2.5 * Sites_Lst.Left
        Sites_Lst.Height = Me.Height - Sites_Lst.Location.Y - 60

        PBar.Width = Sites_Lst.Width
        ' Places the bar three bar heights above the form's bottom edge.
        PBar.Top = Me.Height - PBar.Height * 3
    End Sub

    ''' <summary>
    ''' Reads the first row matching the account's site and user ID and fills in its secret, length
    ''' and type. The result is True in every case, including errors.
    ''' </summary>
    Public Function GetAccount(ByVal account As clsSiteAccount) As Boolean
        Dim strConnString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DBLocation + ";Persist Security Info=False"
        Dim cnConnection As New OleDb.OleDbConnection(strConnString)
        Dim cmdSelectAccount As New OleDb.OleDbCommand("SELECT * FROM Accounts WHERE WebSiteTitle = ? AND UserID = ?", cnConnection)
        ' OLE DB matches "?" placeholders by position, so these must be added in the same order as
        ' in the SQL. A null site or user ID is sent as an empty string.
        cmdSelectAccount.Parameters.AddWithValue("@WebSiteTitle", If(account.Site, ""))
        cmdSelectAccount.Parameters.AddWithValue("@UserID", If(account.Account, ""))
        Dim rdrData As OleDb.OleDbDataReader
        Dim enSd As String = ""
        Try
            cnConnection.Open()
            rdrData = cmdSelectAccount.ExecuteReader()
            If rdrData.HasRows Then
                rdrData.Read()
                Dim encReq As New clsCrypto
                enSd = rdrData("SD").ToString
                ' An empty decryption result means the stored value is used as the secret
                ' unchanged.
                account.SD = encReq.DecryptTripleDES(enSd, SDlen, GetKey())
                If account.SD.Length = 0 Then
                    account.SD = enSd
                End If
                account.OTPLength = Val(rdrData.Item("OTPLength"))
                account.PasswordType = Val(rdrData.Item("PWType"))
            End If
            rdrData.Close()
            cmdSelectAccount.Dispose()
        Catch ex As Exception
            ' On any error the secret becomes the value read so far, which is empty if the failure
            ' came before the read.
            account.SD = enSd
        End Try
        ' Runs after the catch, so the connection is closed on both success and error.
        cnConnection.Close()
        Return True
    End Function
#End Region
End Class
