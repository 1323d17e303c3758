' Lets the user add a site account or edit the current one, with shared state ThisIsAdd and
' currSiteAccount deciding which. On load the form clears its inputs and, when editing, fills them
' from currSiteAccount. Saving validates the input, builds a fresh clsSiteAccount and has
' clsSiteManager remove a record and then add the new one. On success the site and user are saved
' to settings as the last selection, currSiteAccount is replaced, the main list is refreshed and
' the form closes.
Imports Cat.Cryptography
Imports System.Web

Public Class frmAddSite
    Private Sub Exit_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Exit_PB.Click
        Me.Close()
    End Sub

    Private Sub AddSite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClearInput()
        ' ClearInput runs first, so a new account defaults to OTP, and an edited account whose
        ' type matches no case also keeps OTP checked.
        If Not (ThisIsAdd) Then
            WebSite_Txt.Text = currSiteAccount.Site
            UserID_Txt.Text = currSiteAccount.Account
            URL_Txt.Text = currSiteAccount.URL
            SD_Txt.Text = currSiteAccount.SD
            Select Case currSiteAccount.PasswordType
                Case PasswordTypes.OTP
                    rbOTP.Checked = True
                Case PasswordTypes.Fixed
                    rbFixed.Checked = True
                Case PasswordTypes.NOTP
                    rbNOTP.Checked = True
            End Select
        End If
        LastRefresh = Now()
    End Sub
    Sub ClearInput()
        WebSite_Txt.Text = ""
        UserID_Txt.Text = ""
        SD_Txt.Text = ""
        URL_Txt.Text = ""
        rbOTP.Checked = True
    End Sub

    Private Sub Save_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_PB.Click
        ' Lengths are checked on the trimmed text, which is what gets stored.
        If WebSite_Txt.Text.Trim.Length = 0 Then
            MsgBox("Please enter a Web Site title.")
        ElseIf WebSite_Txt.Text.Trim.Length > 50 Then
            MsgBox("Web Site title is limited to 50 characters.")
        ElseIf UserID_Txt.Text.Trim.Length = 0 Then
            MsgBox("Please enter a User ID.")
        ElseIf UserID_Txt.Text.Trim.Length > 50 Then
            MsgBox("User ID is limited to 50 characters.")
        ElseIf (Not SD_Txt.Text.Trim.Length = SDlen) Then
            MsgBox("Please enter a valid Secret Data. (8 Chars)")
        Else
            LastRefresh = Now()
            Dim PasswordType As Integer
            Dim SiteAcct As clsSiteAccount
            Dim siteMan As New clsSiteManager
            ' OTP is the fallback; it is kept only when neither the Fixed nor the NOTP button is
            ' checked.
            PasswordType = PasswordTypes.OTP
            If rbFixed.Checked Then PasswordType = PasswordTypes.Fixed
            If rbNOTP.Checked Then PasswordType = PasswordTypes.NOTP
            SiteAcct = New clsSiteAccount
            SiteAcct.Site = WebSite_Txt.Text.Trim
            SiteAcct.Account = UserID_Txt.Text.Trim
            SiteAcct.URL = URL_Txt.Text.Trim
            ' Secret Data is stored in upper case, so "ab12cd34" is saved as "AB12CD34".
            SiteAcct.SD = SD_Txt.Text.Trim.ToUpper
            SiteAcct.PasswordType = PasswordType
            SiteAcct.OTPLength = 6
            ' An edit removes the old record, held in currSiteAccount, before adding the new one.
            ' An add runs the removal on the new account itself.
            If Not (ThisIsAdd) Then ' This is a modification of a pre-existing account
                siteMan.SiteAccount = currSiteAccount
            Else ' This is a brand new account
                siteMan.SiteAccount = SiteAcct
            End If
            siteMan.RemoveSiteAccount()
            siteMan.SiteAccount = SiteAcct
            If Not siteMan.AddSiteAccount() Then
                MsgBox("Site Account could not be added. Reason: " & siteMan.ErrorMsg)
                ' An edit puts the old record back, so a save that fails loses no account.
                If Not (ThisIsAdd) Then
                    siteMan.SiteAccount = currSiteAccount
                    siteMan.AddSiteAccount()
                End If
            Else
                My.Settings.LastSelectedSite = SiteAcct.Site
                My.Settings.LastSelectedUserId = SiteAcct.Account
                My.Settings.Save()
                currSiteAccount = SiteAcct
                frmMain.RefreshSitesList()
                Me.Close()
            End If
        End If

    End Sub

    Private Sub pbChallengeResponse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbChallengeResponse.Click
        Dim strOldSD As String = SD_Txt.Text
        LastRefresh = Now()
        frmChallengeResponse.ShowDialog()
        ' The raw text is compared, so any change the dialog makes to SD_Txt, even whitespace
        ' only, runs the full save, including its validation.
        If strOldSD <> SD_Txt.Text Then
            Save_PB_Click(sender, e)
        End If
    End Sub


End Class
