Public NotInheritable Class CatSplashScreen

    Private Sub CatSplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Control.CheckForIllegalCrossThreadCalls = False
        'Set up the copyright string.
        Copyright.Text = "Copyright © Example Software Corp. All rights resereved."
    End Sub

    Public Sub CloseMe()
        Me.Close()
    End Sub

End Class
