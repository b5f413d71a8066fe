' Event handlers for the main Twitter window, built on TwitterVB2: loading more items into the
' current view, deleting a direct message, retweeting, replying, clipboard actions, opening links
' and showing or hiding controls. Every handler that calls the service first reads a token and a
' token secret from two files in the startup folder, named from Form2.TextBox3's text with
' "_OAuthtk.dat" and "_OAuthtkST.dat" appended. It stores both in My.Settings and passes them to
' tw.AuthenticateWith before the request. Tweets, favorites and search results fill ListView1, and
' direct messages fill ListView2, each row holding screen name, text, local creation time and ID.
' TextBox6 supplies the ID for delete, retweet and reply, and TextBox7 holds the growing item
' count for "load more".
Imports System.IO
Imports System.Windows.Forms
Imports TwitterVB2


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reloads whichever view is active, asking for 20 more items than the last time. The first
    ''' checked menu item in the ElseIf chain wins. The search branch runs only when none of the
    ''' five menu items is checked and Label3 reads exactly "Search Results:". If nothing matches,
    ''' no request is made and TextBox7 keeps its value. A missing token file throws from the
    ''' StreamReader constructor and ends in the Catch, like any service error.
    ''' </summary>
    Private Sub LoadMoreToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadMoreToolStripMenuItem.Click
        Try
            If TimelineToolStripMenuItem.Checked = True Then
                ' ReadLine takes only the first line of each file. The token is saved to
                ' My.Settings before the secret file is opened, so a missing secret file still
                ' leaves the new token saved.
                Dim MySReader As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
                My.Settings.m_strToken = MySReader.ReadLine()
                My.Settings.Save()
                MySReader.Close()

                Dim MySReader1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
                My.Settings.m_strTokenSecret = MySReader1.ReadLine()
                My.Settings.Save()
                MySReader1.Close()
                ' Authentication is repeated on every call, so the token files are read again each
                ' time. A token changed on disk takes effect on the next click without restarting.
                tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
                ' The list is emptied before the fetch, so a failed fetch leaves it empty, and the
                ' Catch says so.
                ListView1.Items.Clear()
                ListView1.Items.Clear()
                ListView1.Items.Clear()
                ' Val turns empty or non-numeric text into 0, so the count runs 20, 40, 60 on
                ' successive clicks, starting from an empty box. The Double result is stored back
                ' as text.
                TextBox7.Text = 20 + Val(TextBox7.Text)
                Dim parameters As New TwitterParameters()
                parameters.Add(TwitterParameterNames.Count, TextBox7.Text)
                ' The whole list is fetched again with the larger count, not just the extra items,
                ' so the rows are rebuilt from the top each time.
                For Each Tweets As TwitterStatus In tw.HomeTimeline(parameters)
                    ListView1.BeginUpdate()
                    Dim item As New ListViewItem()
                    item = ListView1.Items.Add(Tweets.User.ScreenName.ToString)
                    item.SubItems.Add(Tweets.Text.ToString)
                    item.SubItems.Add(Tweets.CreatedAtLocalTime.ToString)
                    item.SubItems.Add(Tweets.ID.ToString)
                    ListView1.Refresh()
                    ListView1.EndUpdate()
                Next
            ElseIf ToolStripMenuItem1.Checked = True Then
                Dim MySReader2 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
                My.Settings.m_strToken = MySReader2.ReadLine()
                My.Settings.Save()
                MySReader2.Close()

                Dim MySReader3 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
                My.Settings.m_strTokenSecret = MySReader3.ReadLine()
                My.Settings.Save()
                MySReader3.Close()
                tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

                ListView1.Items.Clear()
                ListView1.Items.Clear()
                ListView1.Items.Clear()

                TextBox7.Text = 20 + Val(TextBox7.Text)
                Dim parameters As New TwitterParameters()
                parameters.Add(TwitterParameterNames.Count, TextBox7.Text)
                For Each Tweets As TwitterStatus In tw.RetweetedByMe(parameters)
                    ListView1.BeginUpdate()
                    Dim item As New ListViewItem()
                    item = ListView1.Items.Add(Tweets.User.ScreenName.ToString)
                    item.SubItems.Add(Tweets.Text.ToString)
                    item.SubItems.Add(Tweets.CreatedAtLocalTime.ToString)
                    item.SubItems.Add(Tweets.ID.ToString)
                    ListView1.Refresh()
                    ListView1.EndUpdate()
                Next
            ElseIf RetweetedToMeToolStripMenuItem.Checked = True Then
                Dim MySReader2 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
                My.Settings.m_strToken = MySReader2.ReadLine()
                My.Settings.Save()
                MySReader2.Close()

                Dim MySReader3 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
                My.Settings.m_strTokenSecret = MySReader3.ReadLine()
                My.Settings.Save()
                MySReader3.Close()
                tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

                ListView1.Items.Clear()
                ListView1.Items.Clear()
                ListView1.Items.Clear()

                TextBox7.Text = 20 + Val(TextBox7.Text)
                Dim parameters As New TwitterParameters()
                parameters.Add(TwitterParameterNames.Count, TextBox7.Text)
                For Each Tweets As TwitterStatus In tw.RetweetedToMe(parameters)
                    ListView1.BeginUpdate()
                    Dim item As New ListViewItem()
                    item = ListView1.Items.Add(Tweets.User.ScreenName.ToString)
                    item.SubItems.Add(Tweets.Text.ToString)
                    item.SubItems.Add(Tweets.CreatedAtLocalTime.ToString)
                    item.SubItems.Add(Tweets.ID.ToString)
                    ListView1.Refresh()
                    ListView1.EndUpdate()
                Next
            ElseIf FavoriteToolStripMenuItem.Checked = True Then
                Dim MySReader8 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
                My.Settings.m_strToken = MySReader8.ReadLine()
                My.Settings.Save()
                MySReader8.Close()

                Dim MySReader9 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
                My.Settings.m_strTokenSecret = MySReader9.ReadLine()
                My.Settings.Save()
                MySReader9.Close()
                tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

                ListView1.Items.Clear()
                ListView1.Items.Clear()
                ListView1.Items.Clear()

                TextBox7.Text = 20 + Val(TextBox7.Text)
                Dim parameters As New TwitterParameters()
                parameters.Add(TwitterParameterNames.Count, TextBox7.Text)
                For Each Tweets As TwitterStatus In tw.Favorites(parameters)
                    ListView1.BeginUpdate()
                    Dim item As New ListViewItem()
                    item = ListView1.Items.Add(Tweets.User.ScreenName.ToString)
                    item.SubItems.Add(Tweets.Text.ToString)
                    item.SubItems.Add(Tweets.CreatedAtLocalTime.ToString)
                    item.SubItems.Add(Tweets.ID.ToString)
                    ListView1.Refresh()
                    ListView1.EndUpdate()
                Next
            ElseIf MessagesToolStripMenuItem.Checked = True Then
                Dim MySReader4 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
                My.Settings.m_strToken = MySReader4.ReadLine()
                My.Settings.Save()
                MySReader4.Close()

                Dim MySReader5 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
                My.Settings.m_strTokenSecret = MySReader5.ReadLine()
                My.Settings.Save()
                MySReader5.Close()
                tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

                ListView2.Items.Clear()
                ListView2.Items.Clear()
                ListView2.Items.Clear()

                TextBox7.Text = 20 + Val(TextBox7.Text)
                Dim parameters As New TwitterParameters()
                parameters.Add(TwitterParameterNames.Count, TextBox7.Text)

                For Each Messagez As TwitterDirectMessage In tw.DirectMessages(parameters)
                    ListView2.BeginUpdate()
                    Dim item As New ListViewItem()
                    item = ListView2.Items.Add(Messagez.SenderScreenName.ToString)
                    item.SubItems.Add(Messagez.Text.ToString)
                    item.SubItems.Add(Messagez.CreatedAtLocalTime.ToString)
                    item.SubItems.Add(Messagez.ID.ToString)
                    ListView2.Refresh()
                    ListView2.EndUpdate()
                Next
            ElseIf Label3.Text = "Search Results:" Then
                Dim MySReader6 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
                My.Settings.m_strToken = MySReader6.ReadLine()
                My.Settings.Save()
                MySReader6.Close()

                Dim MySReader7 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
                My.Settings.m_strTokenSecret = MySReader7.ReadLine()
                My.Settings.Save()
                MySReader7.Close()
                tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

                ListView1.Items.Clear()
                ListView1.Items.Clear()
                ListView1.Items.Clear()

                TextBox7.Text = 20 + Val(TextBox7.Text)
                Dim request As New TwitterSearchParameters()
                request.Add(TwitterSearchParameterNames.Query, TextBox11.Text)
                request.Add(TwitterSearchParameterNames.ResultsPerPage, TextBox7.Text)
                For Each SResult As TwitterSearchResult In tw.Search(request)
                    ListView1.BeginUpdate()
                    Dim item As New ListViewItem()
                    item = ListView1.Items.Add(SResult.AuthorName.ToString)
                    item.SubItems.Add(SResult.Content.ToString)
                    item.SubItems.Add(SResult.CreatedAtLocalTime.ToString)
                    item.SubItems.Add(SResult.ID.ToString)
                    ListView1.Refresh()
                    ListView1.EndUpdate()
                Next
            End If
        Catch ex As Exception
            ' One message covers every failure in every branch, including missing token files.
            MsgBox("Unable to load more.")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the direct message whose ID is in TextBox6, then reloads ListView2.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim deleted As Boolean = False
        Try
            Dim MySReader1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            My.Settings.m_strToken = MySReader1.ReadLine()
            My.Settings.Save()
            MySReader1.Close()

            Dim MySReader2 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = MySReader2.ReadLine()
            My.Settings.Save()
            MySReader2.Close()
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

            tw.DeleteDirectMessage(TextBox6.Text)
            ' The flag is set only after DeleteDirectMessage returns. Any failure in reading the
            ' files, authenticating or deleting therefore reports a failed delete, and a later
            ' failure reports a failed refresh.
            deleted = True
            ' The confirmation is shown before the reload, so a failing reload ends in the
            ' refresh-failed message below.
            MsgBox("Message deleted.")

            ListView2.Items.Clear()
            ListView2.Items.Clear()
            ListView2.Items.Clear()
            ' The reload passes no parameters, so it gets the library's default count and ignores
            ' TextBox7.
            For Each Messagez As TwitterDirectMessage In tw.DirectMessages()
                ListView2.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView2.Items.Add(Messagez.SenderScreenName.ToString)
                item.SubItems.Add(Messagez.Text.ToString)
                item.SubItems.Add(Messagez.CreatedAtLocalTime.ToString)
                item.SubItems.Add(Messagez.ID.ToString)
                ListView2.Refresh()
                ListView2.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox(If(deleted, "Unable to refresh.", "Unable to delete message."))
        End Try
    End Sub

    ''' <summary>
    ''' Copy acts on the current selection only; with nothing selected the clipboard is left as it
    ''' was.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Textbox1.Copy()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        TextBox2.Copy()
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        TextBox2.Paste()
    End Sub

    ''' <summary>
    ''' Disposing Form5 before showing Form4 keeps at most one of the two lists open. Disposing the
    ''' default instance means the next access to Form5 builds a fresh form. Two menu items share
    ''' this handler.
    ''' </summary>
    Private Sub FollowersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FollowersToolStripMenuItem.Click, FollowersToolStripMenuItem1.Click
        Form5.Dispose()
        Form4.Show()
    End Sub

    ''' <summary>
    ''' Mirror of the followers handler: Form4 is disposed and Form5 shown, for either of two menu
    ''' items.
    ''' </summary>
    Private Sub FollowingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FollowingToolStripMenuItem.Click, FollowingToolStripMenuItem1.Click
        Form4.Dispose()
        Form5.Show()
    End Sub

    ''' <summary>
    ''' Sets the PictureBox2 tooltip to ComboBox1's text, then enables or disables the action
    ''' buttons for the active view.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        Try
            ToolTip1.SetToolTip(PictureBox2, ComboBox1.Text)
            ' Example: with the timeline checked and ComboBox1 equal to TextBox8, Button4 is
            ' disabled while Button2 and Button7 stay enabled. If the texts differ and neither the
            ' retweeted-to-me nor the favorite item is checked, the Else branch disables Button2
            ' and enables Button4 and Button7.
            If ComboBox1.Text = TextBox8.Text And TimelineToolStripMenuItem.Checked = True Then
                Button2.Enabled = True
                Button4.Enabled = False
                Button7.Enabled = True
            ElseIf RetweetedToMeToolStripMenuItem.Checked = True Then
                Button2.Enabled = True
                Button4.Enabled = True
                Button7.Enabled = True
            ElseIf String.IsNullOrEmpty(Textbox1.Text) And RetweetedToMeToolStripMenuItem.Checked = True Then
                Button2.Enabled = True
                Button4.Enabled = False
                Button7.Enabled = False
            ElseIf FavoriteToolStripMenuItem.Checked = True Then
                Button13.Enabled = True
            ElseIf String.IsNullOrEmpty(Textbox1.Text) And FavoriteToolStripMenuItem.Checked = True Then
                Button13.Enabled = True
            Else
                Button2.Enabled = False
                Button4.Enabled = True
                Button7.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Retweets the status whose ID is in TextBox6.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Try
            Dim MySReader As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            My.Settings.m_strToken = MySReader.ReadLine()
            My.Settings.Save()
            MySReader.Close()

            Dim MySReader1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = MySReader1.ReadLine()
            My.Settings.Save()
            MySReader1.Close()
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

            tw.Retweet(TextBox6.Text)
            ' The status-bar count is raised locally by one with Val, so "41" becomes "42" and
            ' empty text becomes "1". It is updated only after Retweet returns, so a failed
            ' retweet leaves it unchanged.
            ToolStripStatusLabel6.Text = 1 + Val(ToolStripStatusLabel6.Text)
            MsgBox("Retweet successful.")
        Catch ex As Exception
            MsgBox("Retweet unsuccessful.")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads favorites into ListView1 with the library's default count, unlike the favorites
    ''' branch of "load more", which uses TextBox7.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Try
            Dim MySReader As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            My.Settings.m_strToken = MySReader.ReadLine()
            My.Settings.Save()
            MySReader.Close()

            Dim MySReader1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = MySReader1.ReadLine()
            My.Settings.Save()
            MySReader1.Close()
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each Tweets As TwitterStatus In tw.Favorites()
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(Tweets.User.ScreenName.ToString)
                item.SubItems.Add(Tweets.Text.ToString)
                item.SubItems.Add(Tweets.CreatedAtLocalTime.ToString)
                item.SubItems.Add(Tweets.ID.ToString)
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox("Unable to refresh.")

        End Try
    End Sub

    Private Sub ReplyToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplyToolStripMenuItem1.Click
        Button15.Visible = True
        TextBox2.Text = "@" & ComboBox1.Text & " "
        TextBox2.Select()
    End Sub

    ''' <summary>
    ''' Sends TextBox2's text as a reply to the status ID in TextBox6, then reloads the home
    ''' timeline and the tweet count.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim sent As Boolean = False
        Try
            Dim MySReader As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            My.Settings.m_strToken = MySReader.ReadLine()
            My.Settings.Save()
            MySReader.Close()

            Dim MySReader1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = MySReader1.ReadLine()
            My.Settings.Save()
            MySReader1.Close()
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

            ' The sent flag is set only after ReplyToUpdate returns, so the Catch can tell a
            ' failed send from a failed reload.
            tw.ReplyToUpdate(TextBox2.Text, TextBox6.Text)
            sent = True
            MsgBox("Reply was sent successfully.")
            ' Button15 is hidden only after a successful send. The Catch shows it again, unless
            ' the reply was sent, so the user can retry.
            Button15.Visible = False

            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each Tweets As TwitterStatus In tw.HomeTimeline()
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(Tweets.User.ScreenName.ToString)
                item.SubItems.Add(Tweets.Text.ToString)
                item.SubItems.Add(Tweets.CreatedAtLocalTime.ToString)
                item.SubItems.Add(Tweets.ID.ToString)
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
            ' The count is replaced with the account's StatusesCount from the service. This
            ' overwrites any local count kept by the retweet handler.
            ToolStripStatusLabel6.Text = tw.AccountInformation().StatusesCount
        Catch ex As Exception
            MsgBox(If(sent, "Unable to refresh.", "Unable to reply. Try again."))
            Button15.Visible = Not sent
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the PictureBox3 tooltip equal to ComboBox2's text. Any exception is ignored.
    ''' </summary>
    Private Sub ComboBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.TextChanged
        Try
            ToolTip1.SetToolTip(PictureBox3, ComboBox2.Text)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Link clicks in Textbox1 go through OpenWebLink, so only http and https links are opened.
    ''' </summary>
    Private Sub Textbox1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles Textbox1.LinkClicked
        OpenWebLink(e.LinkText)
    End Sub

    Private Shared Sub OpenWebLink(ByVal linkText As String)
        Dim target As System.Uri = Nothing
        If Not System.Uri.TryCreate(linkText, System.UriKind.Absolute, target) Then
            If Not System.Uri.TryCreate("http://" & linkText, System.UriKind.Absolute, target) Then
                Return
            End If
        End If
        ' Only the http and https schemes reach Process.Start. Any other scheme, such as file or
        ' mailto, is dropped silently. The normalized AbsoluteUri is passed rather than the raw
        ' link text.
        If target.Scheme = System.Uri.UriSchemeHttp OrElse target.Scheme = System.Uri.UriSchemeHttps Then
            System.Diagnostics.Process.Start(target.AbsoluteUri)
        End If
    End Sub

    ''' <summary>
    ''' With Textbox1 empty, the reply and quote entries and their two separators are hidden; any
    ''' text shows all four again.
    ''' </summary>
    Private Sub Textbox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox1.TextChanged
        If Textbox1.Text = "" Then
            ReplyToolStripMenuItem1.Visible = False
            QuoteTweetToolStripMenuItem.Visible = False
            ToolStripSeparator5.Visible = False
            ToolStripSeparator3.Visible = False
        Else
            ReplyToolStripMenuItem1.Visible = True
            QuoteTweetToolStripMenuItem.Visible = True
            ToolStripSeparator5.Visible = True
            ToolStripSeparator3.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Enter never inserts a line break, since each Enter branch suppresses the key press. It moves
    ''' focus to Button15 in reply mode, otherwise to Button3 if visible, without clicking either.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown



        ' Button15 is checked first, so reply mode takes priority when both buttons are visible.
        If e.KeyCode = Keys.Enter And Button15.Visible = True Then
            e.SuppressKeyPress = True 'stops the console bell noise
            Button15.Focus()
        ElseIf e.KeyCode = Keys.Enter And Button3.Visible = True Then
            e.SuppressKeyPress = True 'stops the console bell noise
            Button3.Focus()
        ElseIf e.KeyCode = Keys.Enter And Button3.Visible = False Then
            e.SuppressKeyPress = True 'stops the console bell noise
        End If
    End Sub

    ''' <summary>
    ''' Links in TextBox2 follow the same http and https rules as Textbox1 through OpenWebLink.
    ''' </summary>
    Private Sub TextBox2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles TextBox2.LinkClicked
        OpenWebLink(e.LinkText)
    End Sub

End Class
