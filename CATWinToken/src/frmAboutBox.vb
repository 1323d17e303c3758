Public NotInheritable Class frmAboutBox

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Title, version and copyright come from the assembly's attributes
        Me.Text = "About " + My.Application.Info.Title
        Title_Lbl.Text = My.Application.Info.Title
        Version_Lbl.Text = "Version " + My.Application.Info.Version.ToString
        Copyright_Lbl.Text = My.Application.Info.Copyright
    End Sub

    Private Sub OK_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_PB.Click
        Me.Close()
    End Sub

    Private Sub LicenseAgreement_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseAgreement_PB.Click
        ' ShowDialog on the default instance blocks this handler until the agreement window is
        ' closed.
        frmLicenseAgreement.ShowDialog()
    End Sub

End Class
