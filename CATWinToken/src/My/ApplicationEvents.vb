Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            'The first argument is a link to an account to add (see frmMain.MainForm_Load)
            If e.CommandLine.Count > 0 Then FirstAccount = e.CommandLine(0)
        End Sub

    End Class

End Namespace
