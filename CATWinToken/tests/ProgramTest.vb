Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts as the program does: the data file beside the exe (here, beside the tests)
''' holds no account, none is chosen and no link was passed.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Sub New()
        DBLocation = Application.StartupPath + "\CATPDB.dat"
        Assert.Equal("", ExecSQL("DELETE FROM Accounts"))
        currSiteAccount = New clsSiteAccount
        currPW = ""
        FirstAccount = ""
        CATWinToken.My.Settings.LastSelectedSite = ""
        CATWinToken.My.Settings.LastSelectedUserId = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each poll As Timer In Polls
            poll.Dispose()
        Next
        For Each openForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            openForm.Close()
        Next
    End Sub

    ''' <summary>The main window, made and shown as the program's start makes it.</summary>
    Protected Function StartMain() As frmMain
        Dim main As frmMain = CATWinToken.My.MyProject.Forms.frmMain
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Protected Shared Sub StoreAccount(ByVal site As String, ByVal user As String, ByVal url As String, ByVal sd As String, ByVal type As PasswordTypes)
        Dim manager As New clsSiteManager
        manager.SiteAccount = New clsSiteAccount With {.Site = site, .Account = user, .URL = url, .SD = sd, .OTPLength = 6, .PasswordType = type}
        Assert.True(manager.AddSiteAccount(), manager.ErrorMsg)
    End Sub

    Protected Shared Function StoredSites() As String()
        Return (From item As ListViewItem In New clsSiteManager().GetSitesList().Items
                Select item.Text + "/" + item.SubItems(1).Text + "/" + item.SubItems(2).Text).ToArray()
    End Function

    Protected Shared Function ListedSites(ByVal main As frmMain) As String()
        Return (From item As ListViewItem In main.Sites_Lst.Items Select item.Text + "/" + item.SubItems(1).Text).ToArray()
    End Function

    Protected Shared Function SelectedSite(ByVal main As frmMain) As String
        Return main.Sites_Lst.SelectedItems(0).Text + "/" + main.Sites_Lst.SelectedItems(0).SubItems(1).Text
    End Function

    ''' <summary>
    ''' Puts an xdg-open of its own at the front of PATH that writes its arguments, a line each, to
    ''' the file whose path it returns.
    ''' </summary>
    Protected Shared Function RecordOpener() As String
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim opened As String = IO.Path.Combine(folder, "opened")
        IO.File.WriteAllText(IO.Path.Combine(folder, "xdg-open"), "#!/bin/sh" + vbLf + "printf '%s\n' ""$@"" >> '" + opened + "'" + vbLf)
        Process.Start("chmod", "+x " + IO.Path.Combine(folder, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", folder + IO.Path.PathSeparator + Environment.GetEnvironmentVariable("PATH"))
        Return opened
    End Function

    ''' <summary>Lets the message loop run until done() holds, for some seconds at most.</summary>
    Protected Shared Sub WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 5)
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(done(), "timed out")
    End Sub

    ''' <summary>
    ''' Answers the next modal window (a dialog, a MsgBox or an InputBox) from inside its own
    ''' loop, as a user would, and keeps what it said in Said. An answer asserts nothing: a failure
    ''' there would open a window of its own.
    ''' </summary>
    Protected Sub WhenModalOpens(ByVal answer As Action(Of Form))
        Dim poll As New Timer With {.Interval = 50}
        Polls.Add(poll)
        AddHandler poll.Tick, Sub()
                                  Dim modalForm As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not Answered.Contains(f))
                                  If modalForm Is Nothing Then Exit Sub
                                  poll.Dispose()
                                  Answered.Add(modalForm)
                                  Dim text As FieldInfo = modalForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                  Said.Add(If(text Is Nothing, modalForm.Text, CStr(text.GetValue(modalForm))))
                                  answer(modalForm)
                              End Sub
        poll.Start()
    End Sub

    Protected ReadOnly Said As New List(Of String)
    Private ReadOnly Answered As New List(Of Form)
    Private ReadOnly Polls As New List(Of Timer)

    ''' <summary>OK on a MsgBox.</summary>
    Protected Shared Sub PressOK(ByVal box As Form)
        box.DialogResult = DialogResult.OK
    End Sub
End Class
