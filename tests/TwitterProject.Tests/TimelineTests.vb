Imports System.Xml.Linq

''' <summary>alice's timeline in the standard store: her post 1 and bob's posts 2 and 4; carol's 3 is her favourite.</summary>
Public Class TimelineTests
    ''' <summary>
    ''' WithAlice signs alice in without switching view, so ListView1 holds her home timeline and
    ''' Label3 reads the timeline view.
    ''' </summary>
    Private Shared Sub WithAlice(ByVal body As Action(Of Global.TwitterProject.Form1, MessageBoxes, TestStore), Optional ByVal data As XElement = Nothing)
        TestStore.SignedIn("alice", "1111", body, data)
    End Sub

    ''' <summary>
    ''' The store file is read afresh on each call, so the result shows what the program actually
    ''' wrote and not what the form lists; author is an account id, "1" for alice.
    ''' </summary>
    Private Shared Function StatusesBy(ByVal store As TestStore, ByVal author As String) As IEnumerable(Of XElement)
        Return store.Load().<status>.Where(Function(s) s.@author = author)
    End Function

    <Fact>
    Public Sub PostingStoresTheTextAndReloadsTheTimelineButNotOver140()
        WithAlice(Sub(main, boxes, store)
                      main.TextBox2.Text = "a new post"
                      ' Posting stores status 5 by alice, reloads the timeline with 5 on top and
                      ' raises her post count in ToolStripStatusLabel6 from 1 to 2.
                      main.Button3.PerformClick()
                      Assert.Equal("a new post", StatusesBy(store, "1").Last().Value)
                      Assert.Equal({"5", "4", "2", "1"}, Ids(main.ListView1))
                      Assert.Equal("2", main.ToolStripStatusLabel6.Text)
                      main.TextBox2.Text = New String("x"c, 141)
                      ' The counter is 140 minus the text length, updated as the text changes: 141
                      ' characters give -1, and "hello" later gives 135.
                      Assert.Equal("-1", main.ToolStripStatusLabel8.Text)
                      main.Button3.PerformClick()
                      Assert.Equal({"Tweeted successfully.", "Your Tweet was over 140 characters. You'll have to be more clever."}, boxes.Texts)
                      ' The 141-character post is refused with a box and never stored, so alice
                      ' keeps only post 1 and the new one.
                      Assert.Equal(2, StatusesBy(store, "1").Count())
                  End Sub)
    End Sub

    <Fact>
    Public Sub TheCounterAndEnterFollowTheText()
        WithAlice(Sub(main, boxes, store)
                      main.TextBox2.Text = "   "
                      ' Text of only spaces disables both the post and the send buttons.
                      Assert.False(main.Button3.Enabled Or main.Button6.Enabled)
                      main.TextBox2.Text = "hello"
                      Assert.Equal("135", main.ToolStripStatusLabel8.Text)
                      Assert.True(main.Button3.Enabled)
                      Dim enter As New KeyEventArgs(Keys.Enter)
                      Raise(main.TextBox2, "OnKeyDown", enter)
                      ' Enter in TextBox2 is swallowed and moves focus to Button3 rather than
                      ' adding a line.
                      Assert.True(enter.SuppressKeyPress)
                      Assert.Same(main.Button3, main.ActiveControl)
                      main.Button15.Visible = True
                      Raise(main.TextBox2, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                      ' Once the reply button Button15 is visible, Enter moves focus to it instead
                      ' of to the post button.
                      Assert.Same(main.Button15, main.ActiveControl)
                  End Sub)
    End Sub

    <Fact>
    Public Sub RefreshReadsCountsAndTimelineAgain()
        WithAlice(Sub(main, boxes, store)
                      Dim data As XElement = store.Load()
                      data.Add(<status id="9" author="2" created="2026-12-02T08:00:00Z">later</status>)
                      ' The third account element now follows alice, which must raise her follower
                      ' count in ToolStripStatusLabel2 from 1 to 2 after Button1.
                      data.<account>.ElementAt(2).@follows = "1"
                      data.Save(store.File)
                      main.Button1.PerformClick()
                      ' The new status 9 by bob, whom alice follows, comes first because it is
                      ' newest.
                      Assert.Equal({"9", "4", "2", "1"}, Ids(main.ListView1))
                      Assert.Equal("2", main.ToolStripStatusLabel2.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub SelectingAPostShowsItAndLoadsItsAuthorsPicture()
        WithAlice(Sub(main, boxes, store)
                      Pick(main.ListView1, "2")
                      ' For bob's post 2 the combo, text box and id box show author, text and id.
                      Assert.Equal({"bob", "bob reads http://example.com/page", "2"}, {main.ComboBox1.Text, main.Textbox1.Text, main.TextBox6.Text})
                      ' Retweet Button4 and favourite Button7 are enabled for another user's post,
                      ' and delete Button2 is disabled.
                      Assert.True(main.Button4.Enabled And main.Button7.Enabled And Not main.Button2.Enabled)
                      Assert.True(main.QuoteTweetToolStripMenuItem.Available)
                      Assert.True(WaitFor(Function() main.TextBox3.Text = "bob"))
                      Assert.Equal(New Uri(Path.Combine(store.Folder, "face.png")).AbsoluteUri, main.PictureBox2.ImageLocation)
                      Pick(main.ListView1, "1")
                      ' For alice's own post 1 the enabled buttons swap: delete is on and retweet
                      ' is off.
                      Assert.True(main.Button2.Enabled And Not main.Button4.Enabled)
                      Assert.True(WaitFor(Function() main.TextBox3.Text = "alice"))
                  End Sub)
    End Sub

    <Fact>
    Public Sub DeletingWorksOnOwnPostsOnly()
        WithAlice(Sub(main, boxes, store)
                      Pick(main.ListView1, "1")
                      ' Deleting own post 1 leaves 4 and 2 and drops her post count to 0.
                      main.Button2.PerformClick()
                      Assert.Equal({"4", "2"}, Ids(main.ListView1))
                      Assert.Equal("0", main.ToolStripStatusLabel6.Text)
                      ' Writing bob's id 2 into TextBox6 points the delete at a post alice doesn't
                      ' own; the program shows a refusal box, and bob's two posts stay in the
                      ' store.
                      main.TextBox6.Text = "2"
                      main.Button2.PerformClick()
                      Assert.Equal({"Tweet deleted.", "Unable to delete tweet."}, boxes.Texts)
                      Assert.Equal(2, StatusesBy(store, "2").Count())
                  End Sub)
    End Sub

    <Fact>
    Public Sub RetweetingStoresTheRetweetOnceFromTimelineAndFavourites()
        WithAlice(Sub(main, boxes, store)
                      Pick(main.ListView1, "2")
                      main.Button4.PerformClick()
                      ' The second retweet of the same post is refused, so alice's post count
                      ' rises only from 1 to 2.
                      main.Button4.PerformClick()
                      Assert.Equal("2", main.ToolStripStatusLabel6.Text)
                      main.FavoriteToolStripMenuItem.PerformClick()
                      Pick(main.ListView1, "3")
                      ' Button13 retweets carol's post 3 from the favourites view, with its own
                      ' box text that ends in a period.
                      main.Button13.PerformClick()
                      Assert.Equal({"Retweet successful", "Retweet unsuccessful", "Retweet successful."}, boxes.Texts)
                      Assert.Equal({"2", "3"}, StatusesBy(store, "1").Select(Function(s) s.@retweetOf).Where(Function(r) r IsNot Nothing))
                      ' A stored retweet copies the original text behind "RT @author: " and
                      ' carries retweetOf, the source id.
                      Assert.Equal("RT @carol: carol's only post", StatusesBy(store, "1").Last().Value)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ReplyAndQuoteFillTheTextAndTheReplyIsStored()
        WithAlice(Sub(main, boxes, store)
                      Pick(main.ListView1, "4")
                      Assert.True(WaitFor(Function() main.TextBox3.Text = "bob"))
                      main.QuoteTweetToolStripMenuItem.PerformClick()
                      ' Quote fills the box with "@author: text" in double quotes.
                      Assert.Equal("""@bob: bob again""", main.TextBox2.Text)
                      main.ReplyToolStripMenuItem1.PerformClick()
                      ' Reply replaces that with "@bob " and shows Button15.
                      Assert.Equal("@bob ", main.TextBox2.Text)
                      Assert.True(main.Button15.Visible)
                      main.TextBox2.AppendText("yes")
                      main.Button15.PerformClick()
                      Dim reply As XElement = StatusesBy(store, "1").Last()
                      ' Button15 stores the reply with replyTo set to the picked post 4, puts it
                      ' first in the timeline and hides itself again.
                      Assert.Equal({"@bob yes", "4"}, {reply.Value, reply.@replyTo})
                      Assert.Equal(reply.@id, Ids(main.ListView1)(0))
                      Assert.False(main.Button15.Visible)
                  End Sub)
    End Sub

    <Fact>
    Public Sub FavouritesAreListedAddedAndRemoved()
        WithAlice(Sub(main, boxes, store)
                      Pick(main.ListView1, "4")
                      ' Button7 adds post 4 to alice's favourites, and the favourites view then
                      ' lists it before carol's 3, which was already a favourite.
                      main.Button7.PerformClick()
                      main.FavoriteToolStripMenuItem.PerformClick()
                      Assert.Equal("Favourites:", main.Label3.Text)
                      Assert.Equal({"4", "3"}, Ids(main.ListView1))
                      Pick(main.ListView1, "3")
                      ' Button8 removes the selected favourite 3 from the list and the store.
                      main.Button8.PerformClick()
                      Assert.Equal({"4"}, Ids(main.ListView1))
                      Dim data As XElement = store.Load()
                      data.<account>.First().@favorites = ""
                      data.Save(store.File)
                      ' Button14 rereads the favourites view from the store, which was emptied
                      ' behind the form's back, and shows no box of its own.
                      main.Button14.PerformClick()
                      Assert.Empty(Ids(main.ListView1))
                      Assert.Equal({"Added successfully to favorites.", "Tweet removed from favorites"}, boxes.Texts)
                  End Sub)
    End Sub

    <Fact>
    Public Sub RetweetViewsListDeleteAndRefresh()
        Dim data As XElement = TestStore.Standard()
        ' Status 5 is bob retweeting carol's post 3, which makes one entry for alice's
        ' retweeted-to-me view.
        data.Add(<status id="5" author="2" created="2026-12-02T08:00:00Z" retweetOf="3">RT @carol: carol's only post</status>)
        WithAlice(Sub(main, boxes, store)
                      Pick(main.ListView1, "4")
                      main.Button4.PerformClick()
                      main.ToolStripMenuItem1.PerformClick()
                      ' Alice's new retweet of 4 takes the next free id, 6, and is the only entry
                      ' in her retweeted-by-me view.
                      Assert.Equal({"Retweeted By Me:", "6"}, {main.Label3.Text, Ids(main.ListView1).Single()})
                      Pick(main.ListView1, "6")
                      ' Button9 deletes the selected retweet 6, and alice's post count returns to
                      ' 1.
                      main.Button9.PerformClick()
                      Assert.Empty(Ids(main.ListView1))
                      Assert.Equal("1", main.ToolStripStatusLabel6.Text)
                      main.RetweetedToMeToolStripMenuItem.PerformClick()
                      Assert.Equal({"Retweeted To Me:", "5"}, {main.Label3.Text, Ids(main.ListView1).Single()})
                      Dim changed As XElement = store.Load()
                      changed.Add(<status id="7" author="2" created="2026-12-03T08:00:00Z" retweetOf="1">RT @alice: alice says hello</status>)
                      changed.Save(store.File)
                      ' Status 7 is bob retweeting alice's post 1; Button11 rereads the
                      ' retweeted-to-me view from the store, giving 7 then 5.
                      main.Button11.PerformClick()
                      Assert.Equal({"7", "5"}, Ids(main.ListView1))
                      main.TimelineToolStripMenuItem.PerformClick()
                      Assert.Equal("Timeline:", main.Label3.Text)
                      ' The timeline also lists retweets by accounts alice follows, so 7 and 5
                      ' join 4, 2 and 1.
                      Assert.Equal({"7", "5", "4", "2", "1"}, Ids(main.ListView1))
                  End Sub, data)
    End Sub

    <Fact>
    Public Sub LoadMoreAsksForTwentyMoreInEachView()
        Dim data As XElement = TestStore.Standard()
        For n As Integer = 10 To 34
            ' For each of the 25 values of n this adds bob's post n, alice's retweet of it as
            ' n+100 and bob's retweet of carol's 3 as n+200.
            data.Add(<status id=<%= n %> author="2" created="2026-12-02T08:00:00Z">word <%= n %></status>,
                     <status id=<%= n + 100 %> author="1" created="2026-12-03T08:00:00Z" retweetOf=<%= n %>>RT @bob: word <%= n %></status>,
                     <status id=<%= n + 200 %> author="2" created="2026-12-03T08:00:00Z" retweetOf="3">RT @carol: carol's only post</status>)
        Next
        ' Enumerable.Range(10, 25) gives ids 10 to 34, so alice has 25 favourites.
        data.<account>.First().@favorites = String.Join(" ", Enumerable.Range(10, 25))
        WithAlice(Sub(main, boxes, store)
                      main.TextBox11.Text = "word"
                      ' The five views are timeline, favourites, retweeted by me, retweeted to me
                      ' and search; the search for "word" runs last, so Label3 names it after the
                      ' loop.
                      For Each view As Action In {Sub() main.TimelineToolStripMenuItem.PerformClick(), Sub() main.FavoriteToolStripMenuItem.PerformClick(),
                                                  Sub() main.ToolStripMenuItem1.PerformClick(), Sub() main.RetweetedToMeToolStripMenuItem.PerformClick(),
                                                  Sub() Raise(main.PictureBox4, "OnClick", EventArgs.Empty)}
                          view()
                          Assert.Equal(20, main.ListView1.Items.Count)
                          main.LoadMoreToolStripMenuItem.PerformClick()
                          Assert.Equal("40", main.TextBox7.Text)
                          ' Every view starts at 20 and load more asks for 40. Timeline and search
                          ' have more than 40 matching rows and fill all 40; the other three views
                          ' have exactly 25 each.
                          Assert.Equal(If(main.Label3.Text.StartsWith("Timeline") Or main.Label3.Text.StartsWith("Search"), 40, 25), main.ListView1.Items.Count)
                      Next
                      Assert.Equal("Search Results:", main.Label3.Text)
                  End Sub, data)
    End Sub

    <Fact>
    Public Sub SearchListsMatchesAndAnEmptyQueryListsNothing()
        WithAlice(Sub(main, boxes, store)
                      main.TextBox11.Text = "BOB"
                      ' The search ignores case, so "BOB" finds bob's posts 4 and 2, newest first,
                      ' with the author in the first column.
                      Raise(main.PictureBox4, "OnClick", EventArgs.Empty)
                      Assert.Equal({"Search Results:", "bob", "4"}, {main.Label3.Text, main.ListView1.Items(0).Text, Ids(main.ListView1)(0)})
                      Assert.Equal({"4", "2"}, Ids(main.ListView1))
                      main.TextBox11.Text = ""
                      Raise(main.PictureBox4, "OnClick", EventArgs.Empty)
                      ' An empty query shows a box and leaves the earlier results listed.
                      Assert.Equal({"No search string found."}, boxes.Texts)
                      Assert.Equal({"4", "2"}, Ids(main.ListView1))
                  End Sub)
    End Sub

    <Fact>
    Public Sub OnlyWebLinksReachTheBrowserCall()
        WithAlice(Sub(main, boxes, store)
                      ' Both the post view box and the compose box must pass only web links to the
                      ' browser call.
                      For Each box As RichTextBox In {main.Textbox1, main.TextBox2}
                          Raise(box, "OnLinkClicked", New LinkClickedEventArgs("mailto:bob@example.com"))
                          Raise(box, "OnLinkClicked", New LinkClickedEventArgs("file:///etc/passwd"))
                          ' Under Mono, Process.Start of a web address throws: that shows the call was reached.
                          Dim reached = Record.Exception(Sub() Raise(box, "OnLinkClicked", New LinkClickedEventArgs("https://example.com/")))
                          Assert.IsType(Of ComponentModel.Win32Exception)(reached.InnerException)
                      Next
                  End Sub)
    End Sub
End Class
