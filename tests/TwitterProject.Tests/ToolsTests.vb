Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Program = TwitterProject.My.MyProject
Imports ProgramSettings = TwitterProject.My.MySettings

''' <summary>
''' Run as a child process by the log-out and exit tests, since the program's End ends the process it
''' runs in: signs in as args(0), deletes the token file named by the suffix args(2) where given, and clicks
''' the main window's menu item named args(1). Exit code 0 is End's.
''' </summary>
Public Module Child
    ''' <summary>
    ''' Child signs in by name alone, which works only when the account already has token files. It
    ''' may delete one of them, then finds the menu item through reflection as a non-public instance
    ''' property of Form1 and clicks it; 3 is returned only if that click did not end the process.
    ''' </summary>
    Public Function Main(ByVal args As String()) As Integer
        Program.Forms.Form2.Show()
        Program.Forms.Form2.TextBox3.Text = args(0)
        Program.Forms.Form2.Button1.PerformClick()
        ' The token file is deleted after sign-in, so the click runs on a session whose files are
        ' incomplete.
        If args.Length > 2 Then File.Delete(TestStore.ProgramFile(args(0), args(2)))
        Dim item = GetType(Global.TwitterProject.Form1).GetProperty(args(1), BindingFlags.NonPublic Or BindingFlags.Instance)
        CType(item.GetValue(Program.Forms.Form1), ToolStripMenuItem).PerformClick()
        Return 3
    End Function
End Module

Public Class ToolsTests
    Private Shared Sub WithBob(ByVal body As Action(Of Global.TwitterProject.Form1, MessageBoxes, TestStore))
        TestStore.SignedIn("bob", "2222", body)
    End Sub

    <Fact>
    Public Sub FollowersAndFollowingOpenFromMenuAndTray()
        WithBob(Sub(main, boxes, store)
                    ' Each pair is the followers and following items, first from the main menu and
                    ' then from the tray menu; both sources must open the same windows.
                    For Each pair In {({main.FollowersToolStripMenuItem, main.FollowingToolStripMenuItem}), ({main.FollowersToolStripMenuItem1, main.FollowingToolStripMenuItem1})}
                        pair(0).PerformClick()
                        Assert.Equal({"alice"}, Program.Forms.Form4.ListBox1.Items.Cast(Of String)())
                        Dim followers = Program.Forms.Form4
                        pair(1).PerformClick()
                        ' Opening the following window disposes the followers window left open
                        ' before it, and bob's following list is alice and carol.
                        Assert.True(followers.IsDisposed)
                        Assert.Equal({"alice", "carol"}, Program.Forms.Form5.ListBox1.Items.Cast(Of String)())
                    Next
                End Sub)
    End Sub

    <Fact>
    Public Sub CopyPasteAndSelectAllWorkOnTheirOwnBoxes()
        WithBob(Sub(main, boxes, store)
                    Pick(main.ListView1, "4")
                    ' Post 4 reads "bob again", so its first three characters copy "bob".
                    main.Textbox1.Select(0, 3)
                    main.CopyToolStripMenuItem.PerformClick()
                    main.TextBox2.Text = "> "
                    main.TextBox2.SelectionStart = 2
                    ' ToolStripMenuItem3 pastes at the caret, which was set after "> ".
                    main.ToolStripMenuItem3.PerformClick()
                    Assert.Equal("> bob", main.TextBox2.Text.TrimEnd()) ' Mono's RichTextBox ends a paste with a line end.
                    main.SelectAllToolStripMenuItem2.PerformClick()
                    Assert.Equal(main.TextBox2.Text, main.TextBox2.SelectedText)
                    ' ToolStripMenuItem2 copies the whole selection of TextBox2 to the clipboard.
                    main.ToolStripMenuItem2.PerformClick()
                    Assert.Equal(main.TextBox2.Text, Clipboard.GetText())
                    main.MessagesToolStripMenuItem.PerformClick()
                    Pick(main.ListView2, "3")
                    ' SelectAllToolStripMenuItem3 selects only in the message box TextBox4, which
                    ' shows message 3 from alice.
                    main.SelectAllToolStripMenuItem3.PerformClick()
                    Assert.Equal("alice writes to bob", main.TextBox4.SelectedText)
                End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAndHideGoToTheTrayAndShowOrDoubleClickComeBack()
        WithBob(Sub(main, boxes, store)
                    ' Closing hides the window and shows the tray icon instead of closing; the
                    ' show item and a double click on the icon each bring it back and hide the
                    ' icon.
                    main.Close()
                    Assert.True(Not main.Visible And main.NotifyIcon1.Visible)
                    main.ToolStripMenuItem4.PerformClick()
                    Assert.True(main.Visible And Not main.NotifyIcon1.Visible)
                    main.HideToolStripMenuItem.PerformClick()
                    Assert.True(Not main.Visible And main.NotifyIcon1.Visible)
                    Raise(main.NotifyIcon1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                    Assert.True(main.Visible And Not main.NotifyIcon1.Visible)
                End Sub)
    End Sub

    <Fact>
    Public Sub ShortenALinkPutsTheShortLinkAtTheCaret()
        ' Binding port 0 has the system pick a free loopback port; it is released at once so the
        ' shortener can listen on it.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim prefix As String = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port & "/"
        free.Stop()
        ' The shortener runs under mono without the shell, so the test holds its Process and can
        ' kill it.
        Dim shortener As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Shortener.exe") & """ " & prefix) With {.UseShellExecute = False})
        Try
            ' Polling until a request to the shortener stops throwing shows it is listening before
            ' the program calls it.
            Assert.True(WaitFor(Function() Record.Exception(Sub() Call New WebClient().DownloadString(prefix & "?url=x")) Is Nothing))
            WithBob(Sub(main, boxes, store)
                        ' The setting points the program at the local shortener, and boxes.Reply
                        ' answers its prompt for the long link.
                        ProgramSettings.Default("ShortenerUrl") = prefix & "?url="
                        main.TextBox2.Text = "read  now"
                        main.TextBox2.SelectionStart = 5
                        boxes.Reply = "http://example.com/?a=1&b=2"
                        main.ShortenALinkToolStripMenuItem.PerformClick()
                        ' The caret at 5 sits between the two spaces, so the short link the
                        ' shortener returned lands there.
                        Assert.Equal("read " & prefix & "2 now", main.TextBox2.Text)
                        Dim request = CType(WebRequest.Create(prefix & "2"), HttpWebRequest)
                        request.AllowAutoRedirect = False
                        ' Asking for the short link without following redirects gives back the
                        ' long link as Location, which shows the "&" in it reached the shortener
                        ' intact.
                        Assert.Equal(boxes.Reply, request.GetResponse().Headers("Location"))
                        boxes.Reply = ""
                        main.ShortenALinkToolStripMenuItem.PerformClick()
                        ' An empty reply makes no request and shows no box.
                        Assert.Empty(boxes.Texts)
                        ProgramSettings.Default("ShortenerUrl") = "http://127.0.0.1:1/?url="
                        boxes.Reply = "http://example.com/"
                        main.ShortenALinkToolStripMenuItem.PerformClick()
                        ' Port 1 can't be reached, so the program shows one box and leaves the
                        ' text as it was.
                        Assert.Equal({"Unable to shorten the link."}, boxes.Texts)
                        Assert.Equal("read " & prefix & "2 now", main.TextBox2.Text)
                    End Sub)
        Finally
            ' Killing the shortener and reloading the settings drops the changed ShortenerUrl, so
            ' it can't reach other tests.
            shortener.Kill()
            ProgramSettings.Default.Reload()
        End Try
    End Sub

    ''' <summary>Runs Child on an account that has signed in before, and says how the process ended.</summary>
    Private Shared Function ClickInChild(ByVal item As String, Optional ByVal missing As String = "") As Integer
        ' Carol first signs in within this process so her token files exist, which lets Child sign
        ' in by name alone.
        Dim store As New TestStore(TestStore.Standard())
        Ui.Run(Sub()
                   Using boxes As New MessageBoxes()
                       TestStore.SignIn("carol", "3333", boxes)
                   End Using
               End Sub)
        ' With missing empty, the command line ends in a space and Child gets only two arguments,
        ' so it deletes nothing.
        Dim child As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TwitterProject.Tests.exe") & """ carol " & item & " " & missing) With {.UseShellExecute = False})
        ' Child is given at most a minute and killed if it hangs.
        If Not child.WaitForExit(60000) Then child.Kill()
        Return child.ExitCode
    End Function

    <Theory>
    <InlineData("LogoutToolStripMenuItem")>
    <InlineData("LogoutToolStripMenuItem1")>
    <InlineData("LogoutToolStripMenuItem", "_OAuthtkST.dat")>
    <InlineData("LogoutToolStripMenuItem1", "_OAuthtkST.dat")>
    Public Sub LogOutDeletesTheTokenFilesAndEnds(ByVal item As String, Optional ByVal missing As String = "")
        ' Exit code 0 means the log-out reached End, and both token files must be gone even when
        ' one was deleted first; carol's next sign-in then asks for authorization in Form3.
        Assert.Equal(0, ClickInChild(item, missing))
        Assert.False(File.Exists(TestStore.ProgramFile("carol", "_OAuthtk.dat")) Or File.Exists(TestStore.ProgramFile("carol", "_OAuthtkST.dat")))
        Ui.Run(Sub()
                   Program.Forms.Form2.Show()
                   Program.Forms.Form2.TextBox3.Text = "carol"
                   Program.Forms.Form2.Button1.PerformClick()
                   Assert.True(Program.Forms.Form3.Visible)
               End Sub)
    End Sub

    <Theory>
    <InlineData("ExitToolStripMenuItem")>
    <InlineData("ExitToolStripMenuItem1")>
    Public Sub ExitEndsAndKeepsTheTokenFiles(ByVal item As String)
        ' Exit also ends with End, but it keeps both token files, so carol can sign in again
        ' without a PIN.
        Assert.Equal(0, ClickInChild(item))
        Assert.True(File.Exists(TestStore.ProgramFile("carol", "_OAuthtk.dat")) And File.Exists(TestStore.ProgramFile("carol", "_OAuthtkST.dat")))
    End Sub
End Class
