' Shows a random challenge and turns the response the user types into a string for the add-site
' form. The challenge is created on load and is read back from its text box when saving. The
' response is converted, then passed with that challenge to getTheOrgStr, and the uppercased
' result goes into frmAddSite's SD field. Every handler updates clsGlobals.LastRefresh to the
' current time.
Imports CClasses.CHexIt

Public Class frmChallengeResponse

    Private Sub pbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbExit.Click
        clsGlobals.LastRefresh = Now
        Me.Close()
    End Sub

    Private Sub frmChallengeResponse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtChallenge.Text = clsGlobals.HexString2Number(clsGlobals.CreateRandomString(15)).Substring(0, 8)
        txtResponse.Text = ""
        clsGlobals.LastRefresh = Now
    End Sub
    Private Sub pbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSave.Click
        Dim Number As String
        Dim SD As String

        clsGlobals.LastRefresh = Now

        ' The typed response is converted into hex-string form before it is combined with the
        ' trimmed challenge.
        Number = clsGlobals.Number2HexString(txtResponse.Text.Trim)
        SD = ""

        Try
            SD = getTheOrgStr(Number, txtChallenge.Text.Trim)
            SD = SD.ToUpper
            frmAddSite.SD_Txt.Text = SD
        Catch ex As Exception
            Dim S As String = ex.Message
            MsgBox("Could not interpret the enterd Response. Please try again.")
            ' On failure, the form stays open so the user can try again, and frmAddSite is left
            ' unchanged.
            Exit Sub
        End Try
        Me.Close()
    End Sub
End Class
