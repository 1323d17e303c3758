''' <summary>
''' Loads LicenseAgreement.rtf from the application's startup folder into the rich text box, and
''' lets the user open the same file in the system's default program for printing. On Unix that
''' program is reached through xdg-open. Both handlers build the path the same way, so the shown
''' file and the opened file match.
''' </summary>
Public Class frmLicenseAgreement

    Private Sub OK_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_PB.Click
        Me.Close()
    End Sub

    Private Sub LicenseAgreementForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim inFileName As String = Application.StartupPath + "\LicenseAgreement.rtf"
        ' Removing "\bin\Debug" means that a run from the debug output folder loads the copy in
        ' the folder two levels up.
        inFileName = Replace(inFileName, "\bin\Debug", "")

        LA_Txt.LoadFile(inFileName)
    End Sub

    Private Sub Print_PB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_PB.Click
        Try
            Dim inFileName As String
            Dim myProcess As New Process()

            inFileName = IO.Path.Combine(Application.StartupPath, "LicenseAgreement.rtf")
            inFileName = Replace(inFileName, "\bin\Debug", "")

            myProcess.StartInfo.FileName = inFileName
            ' Mono on Unix does not hand a shell execute on to the desktop's opener: run xdg-open.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                myProcess.StartInfo.FileName = "xdg-open"
                myProcess.StartInfo.Arguments = """" + inFileName + """"
            End If
            myProcess.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            ' Shell execute lets Windows open the .rtf with its associated program instead of
            ' trying to run it.
            myProcess.StartInfo.UseShellExecute = True
            myProcess.Start()
        Catch ex As Exception

        End Try
    End Sub
End Class
