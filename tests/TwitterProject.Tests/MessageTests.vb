Imports System.Xml.Linq

''' <summary>alice's inbox in the standard store: message 1 from bob and 2 from carol; bob is her one follower.</summary>
Public Class MessageTests
    Private Shared Sub InMessages(ByVal body As Action(Of Global.TwitterProject.Form1, MessageBoxes, TestStore), Optional ByVal data As XElement = Nothing)
        TestStore.SignedIn("alice", "1111", Sub(main, boxes, store)
                                                main.MessagesToolStripMenuItem.PerformClick()
                                                body(main, boxes, store)
                                            End Sub, data)
    End Sub

    <Fact>
    Public Sub TheMessagesViewListsTheInboxAndFollowersAndRefreshes()
        InMessages(Sub(main, boxes, store)
                       ' The messages view swaps the home timeline ListView1 for the inbox
                       ' ListView2, and the post button Button3 for the send button Button6;
                       ' Label3 names the view.
                       Assert.True(main.ListView2.Visible And Not main.ListView1.Visible And main.Button6.Visible And Not main.Button3.Visible)
                       Assert.Equal({"Inbox:", "carol", "carol writes to alice"}, {main.Label3.Text, main.ListView2.Items(0).Text, main.ListView2.Items(0).SubItems(1).Text})
                       ' The inbox is listed newest first, so message 2 from carol comes before
                       ' message 1 from bob, and the recipient combo holds only alice's followers,
                       ' which is bob alone.
                       Assert.Equal({"2", "1"}, Ids(main.ListView2))
                       Assert.Equal({"bob"}, main.ComboBox3.Items.Cast(Of String)())
                       ' The message goes straight into the store file behind the form's back, so
                       ' it only shows up if Button5 rereads the store; being newest, id 4 lands
                       ' ahead of 2 and 1.
                       Dim data As XElement = store.Load()
                       data.Add(<message id="4" sender="2" recipient="1" created="2026-12-02T08:00:00Z">new</message>)
                       data.Save(store.File)
                       main.Button5.PerformClick()
                       Assert.Equal({"4", "2", "1"}, Ids(main.ListView2))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SendingNeedsARecipientAndAtMost140Characters()
        ' Three clicks give three boxes in order: the first has no recipient picked, the second is
        ' 141 characters (one over the limit) and only the third is sent.
        InMessages(Sub(main, boxes, store)
                       main.TextBox2.Text = "see you"
                       main.Button6.PerformClick()
                       main.ComboBox3.SelectedIndex = 0
                       main.TextBox2.Text = New String("x"c, 141)
                       main.Button6.PerformClick()
                       main.TextBox2.Text = "see you"
                       main.Button6.PerformClick()
                       Assert.Equal({"Select Username", "Your message was over 140 characters. You'll have to be more clever.", "Message sent."}, boxes.Texts)
                       ' Sender "1" is alice and recipient "2" is bob; the refused attempts leave
                       ' no element, so only the stored message and the new one match.
                       Dim sent = store.Load().<message>.Where(Function(m) m.@sender = "1").Select(Function(m) m.@recipient & ":" & m.Value)
                       Assert.Equal({"2:alice writes to bob", "2:see you"}, sent)
                   End Sub)
    End Sub

    <Fact>
    Public Sub SelectingShowsTheMessageAndItsSenderAndDeleteRemovesIt()
        InMessages(Sub(main, boxes, store)
                       ' Picking bob's message 1 fills the combo, text and id boxes at once, while
                       ' the sender's name and picture arrive later, hence the WaitFor poll before
                       ' the picture check.
                       Pick(main.ListView2, "1")
                       Assert.Equal({"bob", "hi alice", "1"}, {main.ComboBox2.Text, main.TextBox4.Text, main.TextBox6.Text})
                       Assert.True(WaitFor(Function() main.TextBox5.Text = "bob"))
                       Assert.Equal(New Uri(Path.Combine(store.Folder, "face.png")).AbsoluteUri, main.PictureBox3.ImageLocation)
                       main.TextBox4.SelectAll()
                       main.ToolStripMenuItem6.PerformClick()
                       Assert.Equal("hi alice", Clipboard.GetText())
                       ' Button12 deletes the selected message 1 from the inbox, leaving carol's 2
                       ' and a single confirmation box.
                       main.Button12.PerformClick()
                       Assert.Equal({"2"}, Ids(main.ListView2))
                       Assert.Equal({"Message deleted."}, boxes.Texts)
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoadMoreAsksForTwentyMoreMessages()
        Dim data As XElement = TestStore.Standard()
        ' Ids 10 to 34 add 25 messages to alice's two, 27 in all, so the first page of 20 is full
        ' and a second request can return everything.
        For n As Integer = 10 To 34
            data.Add(<message id=<%= n %> sender="2" recipient="1" created="2026-12-02T08:00:00Z">m</message>)
        Next
        InMessages(Sub(main, boxes, store)
                       Assert.Equal(20, main.ListView2.Items.Count)
                       main.LoadMoreToolStripMenuItem.PerformClick()
                       ' Load more raises the requested count in TextBox7 from 20 to 40, but only
                       ' the 27 that exist are listed.
                       Assert.Equal({"40", "27"}, {main.TextBox7.Text, main.ListView2.Items.Count.ToString()})
                   End Sub, data)
    End Sub

    <Fact>
    Public Sub OnlyWebAndWwwLinksInAMessageReachTheBrowserCall()
        InMessages(Sub(main, boxes, store)
                       ' A mailto link and a bare host with no www must return quietly, with no
                       ' browser call, so neither raise may throw.
                       Raise(main.TextBox4, "OnLinkClicked", New LinkClickedEventArgs("mailto:bob@example.com"))
                       Raise(main.TextBox4, "OnLinkClicked", New LinkClickedEventArgs("example.com"))
                       ' Under Mono, Process.Start of a web address throws: that shows the call was reached.
                       For Each link As String In {"www.example.com", "http://example.com/"}
                           Dim reached = Record.Exception(Sub() Raise(main.TextBox4, "OnLinkClicked", New LinkClickedEventArgs(link)))
                           ' The test expects the Win32Exception as the inner exception of what
                           ' Raise throws, which holds only when the handler reached
                           ' Process.Start.
                           Assert.IsType(Of ComponentModel.Win32Exception)(reached.InnerException)
                       Next
                   End Sub)
    End Sub
End Class
