Public Class AboutTests
    Inherits ProgramTest

    <Fact>
    Public Sub AboutShowsTheTitleVersionAndCopyright()
        Dim splash As New CatSplashScreen
        splash.Show()
        Dim main As frmMain = StartMain()
        Dim shown As String() = Nothing
        ' The answer must be queued before PerformClick, because ShowDialog does not return until
        ' the answer presses OK.
        WhenModalOpens(Sub(box)
                           Dim about As frmAboutBox = DirectCast(box, frmAboutBox)
                           shown = {about.Text, about.Title_Lbl.Text, about.Version_Lbl.Text, about.Copyright_Lbl.Text}
                           about.OK_PB.PerformClick()
                       End Sub)
        main.AboutToolStripMenuItem.PerformClick()
        ' The box tells of the program that runs: here, the tests.
        Dim running As New ApplicationServices.AssemblyInfo(Reflection.Assembly.GetEntryAssembly())
        Assert.Equal({"About " + running.Title, running.Title, "Version " + running.Version.ToString, running.Copyright}, shown)
        Dim program As New ApplicationServices.AssemblyInfo(GetType(frmAboutBox).Assembly)
        ' These attributes belong to the program's assembly, not the test host's, so they are
        ' checked against fixed values.
        Assert.Equal({"CAT Windows Soft Token", "1.0.0.0", splash.Copyright.Text}, {program.Title, program.Version.ToString, program.Copyright})
    End Sub

    <Fact>
    Public Sub LicenseAgreementShowsItsTextReadOnly()
        Dim shown As String = ""
        Dim readOnlyText As Boolean
        WhenModalOpens(Sub(box)
                           ' The inner answer is queued from inside the outer one, so it waits for
                           ' the agreement window that the next click opens on top of the About
                           ' box.
                           WhenModalOpens(Sub(license)
                                              Dim agreement As frmLicenseAgreement = DirectCast(license, frmLicenseAgreement)
                                              shown = agreement.LA_Txt.Text
                                              readOnlyText = agreement.LA_Txt.ReadOnly
                                              agreement.OK_PB.PerformClick()
                                          End Sub)
                           DirectCast(box, frmAboutBox).LicenseAgreement_PB.PerformClick()
                           DirectCast(box, frmAboutBox).OK_PB.PerformClick()
                       End Sub)
        ' Here the default About instance is shown directly, without going through the main
        ' window's menu.
        CATWinToken.My.MyProject.Forms.frmAboutBox.ShowDialog()
        Assert.StartsWith("CAT Windows Soft Token - License Agreement", shown)
        Assert.True(readOnlyText)
    End Sub

    <Fact>
    Public Sub PrintHandsTheLicenseAgreementBesideTheExeToTheDesktopsOpener()
        Dim opened As String = RecordOpener()
        WhenModalOpens(Sub(box)
                           WhenModalOpens(Sub(license)
                                              DirectCast(license, frmLicenseAgreement).Print_PB.PerformClick()
                                              DirectCast(license, frmLicenseAgreement).OK_PB.PerformClick()
                                          End Sub)
                           DirectCast(box, frmAboutBox).LicenseAgreement_PB.PerformClick()
                           DirectCast(box, frmAboutBox).OK_PB.PerformClick()
                       End Sub)
        CATWinToken.My.MyProject.Forms.frmAboutBox.ShowDialog()
        ' The opener runs as a separate process, so the test waits until its file holds a whole
        ' line.
        WaitFor(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened).EndsWith(vbLf))
        Dim agreement As String = IO.File.ReadAllText(opened).TrimEnd(vbLf)
        ' The recorder writes one argument per line, so the only line is the full path of
        ' LicenseAgreement.rtf in the startup folder.
        Assert.Equal(IO.Path.Combine(Application.StartupPath, "LicenseAgreement.rtf"), agreement)
        Assert.True(IO.File.Exists(agreement))
    End Sub
End Class
