' Handles the menu items and buttons of Form1 that switch the shared ListView1 between favourites,
' retweets by the user and retweets to the user, and that add or remove a favourite, delete a
' retweet, load direct messages and send one. Most handlers first read the access token and token
' secret from two per-account files beside the executable, named from the account text in
' Form2.TextBox3. They copy both into My.Settings and call tw.AuthenticateWith with the consumer
' values before their TwitterVB2 call. Every list row holds four columns: screen name, text, local
' creation time and ID. The action handlers parse the ID held in TextBox6 with CLng, and TextBox6
' being empty or not decides whether those action buttons are enabled.
Imports TwitterVB2
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Logout deletes both token files named after the account in Form2.TextBox3, so that box must
    ''' still hold the name the files were saved under. File.Delete passes over a file that is
    ''' already gone, and End stops the process at once without the usual form-closing events.
    ''' </summary>
    Private Sub LogoutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogoutToolStripMenuItem.Click
        ' These names match the ones the token readers below open: the account name plus
        ' _OAuthtk.dat for the token and plus _OAuthtkST.dat for the secret.
        File.Delete(My.Application.Info.DirectoryPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
        File.Delete(My.Application.Info.DirectoryPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
        End

    End Sub

    ''' <summary>
    ''' Mirrors a selected message row into the reply controls and, unless the sender equals the
    ''' text in TextBox5, starts BackgroundWorker2. RunWorkerAsync throws InvalidOperationException
    ''' while that worker is still busy, and the empty Catch swallows it, so selecting another row
    ''' in that time starts nothing.
    ''' </summary>
    Private Sub ListView2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged
        Try
            ' SelectedIndexChanged also fires when a selection is cleared, so the count can be
            ' zero. In that case the controls keep their old values, and the TextBox5 comparison
            ' below still runs on whatever ComboBox2 already held.
            If ListView2.SelectedItems.Count > 0 Then
                Dim info As ListViewItem = ListView2.SelectedItems(0)
                ' Indexes follow the column order Button5 writes: 0 sender, 1 text, 2 time (not
                ' copied), 3 ID. Putting the ID in TextBox6 enables the action buttons through
                ' TextBox6_TextChanged.
                ComboBox2.Text = info.SubItems(0).Text
                TextBox4.Text = info.SubItems(1).Text
                TextBox6.Text = info.SubItems(3).Text

            End If
            If ComboBox2.Text = TextBox5.Text Then
                Exit Sub
            End If
            BackgroundWorker2.RunWorkerAsync()


        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Direct messages load first and followers second. A failure while reading messages leaves the
    ''' list partly filled and the recipient combo as it was, and shows a message.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            ListView2.Items.Clear()
            ListView2.Items.Clear()
            ListView2.Items.Clear()
            ' Each direct message becomes one row, using its sender's screen name as the item text
            ' and adding text, local time and ID as subitems.
            For Each message In tw.DirectMessages
                ListView2.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView2.Items.Add(message.SenderScreenName.ToString())
                item.SubItems.Add(message.Text.ToString())
                item.SubItems.Add(message.CreatedAtLocalTime.ToString())
                item.SubItems.Add(message.ID.ToString())
                ListView2.Refresh()
                ListView2.EndUpdate()
            Next
            ComboBox3.Items.Clear()
            ComboBox3.Items.Clear()
            ComboBox3.Items.Clear()
            ' Only follower screen names are offered as recipients, and Button6 passes the chosen
            ' name straight to SendDirectMessage.
            For Each follower In tw.Followers
                ComboBox3.Items.Add(follower.ScreenName)
            Next

        Catch ex As Exception
            MsgBox("Unable to refresh.")
        End Try
    End Sub

    ''' <summary>
    ''' Sends TextBox2 as a direct message to the name in ComboBox3. The tokens are reloaded and
    ''' authentication runs before the recipient and length checks. So a missing token file ends in
    ''' the send-error message, even when no recipient is chosen.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        Try
            TextBox7.Text = "20"
            ' Only the first line of each file is used. The StreamReader constructor throws
            ' FileNotFoundException when the file is missing, which lands in the Catch. Saving
            ' after each value persists the settings between runs.
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            If ComboBox3.Text = "" Then
                MsgBox("Select Username")
                Exit Sub
            End If

            ' Over-length is judged only by ToolStripStatusLabel8 containing a minus sign. That
            ' label is filled by other code, so this check depends on it being up to date with
            ' TextBox2.
            If Me.ToolStripStatusLabel8.Text.Contains("-") Then
                MsgBox("Your message was over 140 characters. You'll have to be more clever.")
                Exit Sub
            End If
            ' The recipient is the ComboBox3 text as typed or picked, so a name not in the
            ' follower list is still sent and any rejection surfaces through the Catch.
            tw.SendDirectMessage(ComboBox3.Text, TextBox2.Text)
            MsgBox("Message sent.")
            Exit Sub
        Catch ex As Exception
            MsgBox("Error sending your message. Try again.")
        End Try

    End Sub

    ''' <summary>
    ''' Buttons 8, 9, 12 and 15 act on the ID in TextBox6, so they are only enabled while it is
    ''' non-empty. Every view switch below clears TextBox6, which disables them until a row is
    ''' chosen again.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        Try
            If TextBox6.Text = "" Then
                Button8.Enabled = False
                Button9.Enabled = False
                Button12.Enabled = False
                Button15.Enabled = False
            Else
                Button8.Enabled = True
                Button9.Enabled = True
                Button12.Enabled = True
                Button15.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Favourites the status whose ID is in TextBox6. CLng turns "12345" into 12345, but empty or
    ''' non-numeric text throws InvalidCastException and a value beyond the Long range throws
    ''' OverflowException. Both show the error box and make no library call.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        Try
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            tw.AddFavorite(CLng(TextBox6.Text))
            MsgBox("Added successfully to favorites.")
        Catch ex As Exception
            MsgBox("Error adding to favorites. Try again.")
        End Try
    End Sub

    ''' <summary>
    ''' Switches the shared controls to the favourites layout: ListView1 shown, the message list and
    ''' recipient combo hidden, Button8 (remove) shown, Button7 (add) hidden, and Button13 shown but
    ''' disabled. It then fetches tw.Favorites. TextBox6 is cleared here, which disables the
    ''' ID-based buttons through TextBox6_TextChanged.
    ''' </summary>
    Private Sub FavoriteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FavoriteToolStripMenuItem.Click
        Try
            varlolx = "f"
            PictureBox6.Visible = False
            Button13.Enabled = False
            Button4.Visible = False
            Button15.Visible = False
            Button14.Visible = True
            Button13.Visible = True
            Button2.Visible = False
            MentionToolStripMenuItem.Visible = True
            ToolStripSeparator4.Visible = True
            Button12.Visible = False
            TextBox7.Text = "20"
            Button8.Visible = True
            Button7.Visible = False
            Button10.Visible = False
            RetweetedToMeToolStripMenuItem.Checked = False
            TimelineToolStripMenuItem.Checked = False
            MessagesToolStripMenuItem.Checked = False
            FavoriteToolStripMenuItem.Checked = True
            RetweetToolStripMenuItem.Checked = False
            ToolStripMenuItem1.Checked = False
            Button4.Visible = False
            Button11.Visible = False
            Button9.Visible = False
            TextBox6.Text = ""
            TextBox2.Text = ""
            ComboBox1.Text = ""
            TextBox3.Text = ""
            ListView2.Visible = False
            ListView1.Visible = True
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            Label4.Visible = False
            TextBox4.Visible = False
            Label8.Visible = True
            Textbox1.Visible = True
            ComboBox3.Visible = False
            Button1.Visible = False
            Button3.Visible = True

            Button5.Visible = False
            Button6.Visible = False
            Label5.Visible = False
            Label1.Text = "Status Update:"
            Label3.Text = "Favourites:"
            ' An empty ImageLocation leaves PictureBox2 with no image to load, so the picture from
            ' the previous view does not carry over.
            PictureBox2.ImageLocation = ""
            Textbox1.Text = ""
            TextBox2.Select()
            ' The tokens are read after the view has switched, so a token failure leaves the
            ' favourites layout showing an empty list, and the Catch says so.
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ' Rows use the same four-column layout as the message list, with the status author's
            ' screen name first and the ID last.
            For Each status In tw.Favorites
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(status.User.ScreenName.ToString())
                item.SubItems.Add(status.Text.ToString())
                item.SubItems.Add(status.CreatedAtLocalTime.ToString())
                item.SubItems.Add(status.ID.ToString())
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox("Unable to load the list.")
        End Try

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' The flag is set only after DeleteFavorite returns, so the Catch can tell a failed
        ' removal from a failed reload.
        Dim removed As Boolean = False
        Try
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ' The ID comes from TextBox6 as in Button7. An empty or non-numeric value fails here,
            ' before anything is removed, and shows the removal-failed message.
            tw.DeleteFavorite(CLng(TextBox6.Text))
            removed = True
            ' The success box shows before the reload, so a failure while re-fetching favourites
            ' ends in the refresh-failed message, not the removal-failed one.
            MsgBox("Tweet removed from favorites")
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each status In tw.Favorites
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(status.User.ScreenName.ToString())
                item.SubItems.Add(status.Text.ToString())
                item.SubItems.Add(status.CreatedAtLocalTime.ToString())
                item.SubItems.Add(status.ID.ToString())
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox(If(removed, "Unable to refresh.", "Unable to remove tweet from favorites"))
        End Try

    End Sub

    ''' <summary>
    ''' Switches to the retweeted-by-me layout. Both RetweetToolStripMenuItem and this item are
    ''' checked, Button10 (refresh) and Button9 (delete retweet) are shown and Button11 is hidden.
    ''' Button7 is made visible but is left disabled by this handler, as is Button2. It then fills
    ''' ListView1 from tw.RetweetedByMe after authenticating.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        Try
            varlolx = "f"
            PictureBox6.Visible = False
            ComboBox1.Text = ""
            Button2.Enabled = False
            Button7.Enabled = False
            Button15.Visible = False
            Button14.Visible = False
            Button13.Visible = False
            Button2.Visible = False
            MentionToolStripMenuItem.Visible = True
            ToolStripSeparator4.Visible = True
            Button12.Visible = False
            TextBox7.Text = "20"
            TimelineToolStripMenuItem.Checked = False
            MessagesToolStripMenuItem.Checked = False
            FavoriteToolStripMenuItem.Checked = False
            RetweetToolStripMenuItem.Checked = True
            ToolStripMenuItem1.Checked = True
            Button11.Visible = False
            Button10.Visible = True
            Button9.Visible = True
            Button1.Visible = False

            RetweetedToMeToolStripMenuItem.Checked = False
            TextBox6.Text = ""
            TextBox2.Text = ""
            ComboBox1.Text = ""
            TextBox3.Text = ""
            ListView2.Visible = False
            ListView1.Visible = True
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            Label4.Visible = False
            TextBox4.Visible = False
            Label8.Visible = True
            Textbox1.Visible = True
            ComboBox3.Visible = False
            Button4.Visible = False
            Button3.Visible = True

            Button5.Visible = False
            Button6.Visible = False
            Label5.Visible = False
            Label1.Text = "Status Update:"
            Label3.Text = "Retweeted By Me:"
            PictureBox2.ImageLocation = ""
            Textbox1.Text = ""
            Button8.Visible = False
            Button7.Visible = True
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ' Same row layout as the other status lists, so selection handling elsewhere can read
            ' the ID from column 3 whichever view is showing.
            For Each status In tw.RetweetedByMe
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(status.User.ScreenName.ToString())
                item.SubItems.Add(status.Text.ToString())
                item.SubItems.Add(status.CreatedAtLocalTime.ToString())
                item.SubItems.Add(status.ID.ToString())
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox("Unable to load the list.")
        End Try

    End Sub

    ''' <summary>
    ''' Switches to the retweeted-to-me layout. It differs from the by-me view in showing Button11
    ''' (refresh) and Button4 (left disabled) and in hiding Button9 and Button10, so no delete is
    ''' offered for others' retweets. ToolStripMenuItem1 is unchecked while this item is checked.
    ''' </summary>
    Private Sub RetweetedToMeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetweetedToMeToolStripMenuItem.Click
        Try
            varlolx = "f"
            PictureBox6.Visible = False
            Button4.Enabled = False
            Button7.Enabled = False
            Button15.Visible = False
            Button14.Visible = False
            Button13.Visible = False
            Button2.Visible = False
            MentionToolStripMenuItem.Visible = True
            ToolStripSeparator4.Visible = True
            Button12.Visible = False
            TextBox7.Text = "20"
            TimelineToolStripMenuItem.Checked = False
            MessagesToolStripMenuItem.Checked = False
            FavoriteToolStripMenuItem.Checked = False
            RetweetToolStripMenuItem.Checked = True
            ToolStripMenuItem1.Checked = False
            RetweetedToMeToolStripMenuItem.Checked = True
            Button11.Visible = True
            Button4.Visible = True
            Button9.Visible = False
            Button10.Visible = False
            TextBox6.Text = ""
            TextBox2.Text = ""
            ComboBox1.Text = ""
            TextBox3.Text = ""
            ListView2.Visible = False
            ListView1.Visible = True
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            Label4.Visible = False
            TextBox4.Visible = False
            Label8.Visible = True
            Textbox1.Visible = True
            ComboBox3.Visible = False
            Button4.Visible = True
            Button1.Visible = False
            Button3.Visible = True

            Button5.Visible = False
            Button6.Visible = False
            Label5.Visible = False
            Label1.Text = "Status Update:"
            Label3.Text = "Retweeted To Me:"
            PictureBox2.ImageLocation = ""
            Textbox1.Text = ""
            Button8.Visible = False
            Button7.Visible = True
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ' tw.RetweetedToMe supplies the rows. A failure partway leaves the rows added so far
            ' and shows the load error.
            For Each status In tw.RetweetedToMe
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(status.User.ScreenName.ToString())
                item.SubItems.Add(status.Text.ToString())
                item.SubItems.Add(status.CreatedAtLocalTime.ToString())
                item.SubItems.Add(status.ID.ToString())
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox("Unable to load the list.")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the status whose ID is in TextBox6 and then reloads the retweeted-by-me list. The
    ''' deleted flag works like the one in Button8, choosing between a removal error and a refresh
    ''' error.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim deleted As Boolean = False
        Try

            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            tw.DeleteUpdate(CLng(TextBox6.Text))
            deleted = True
            ' Lowers the count shown in ToolStripStatusLabel6 by one without asking the server.
            ' Val reads the leading number, so "57" becomes 56, while text with no leading digits
            ' counts as 0 and gives -1. The Double result is turned back into text on assignment.
            Me.ToolStripStatusLabel6.Text = Val(Me.ToolStripStatusLabel6.Text) - 1
            MsgBox("Retweet deleted.")
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each status In tw.RetweetedByMe
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(status.User.ScreenName.ToString())
                item.SubItems.Add(status.Text.ToString())
                item.SubItems.Add(status.CreatedAtLocalTime.ToString())
                item.SubItems.Add(status.ID.ToString())
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox(If(deleted, "Unable to refresh.", "Error while removing retweet."))
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the retweeted-by-me list in place, re-authenticating first, and resets TextBox7 to
    ''' "20" like the view switches do. Any failure after the Clear leaves the list partly filled or
    ''' empty.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            TextBox7.Text = "20"
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each status In tw.RetweetedByMe
                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(status.User.ScreenName.ToString())
                item.SubItems.Add(status.Text.ToString())
                item.SubItems.Add(status.CreatedAtLocalTime.ToString())
                item.SubItems.Add(status.ID.ToString())
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox("Unable to refresh.")
        End Try

    End Sub

    ''' <summary>
    ''' Same reload as Button10 but from tw.RetweetedToMe, which is the refresh button shown only in
    ''' the retweeted-to-me view.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            TextBox7.Text = "20"
            Dim tkFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtk.dat")
            My.Settings.m_strToken = tkFILESTREAMin.ReadLine
            My.Settings.Save()
            tkFILESTREAMin.Close()

            Dim tksecretFILESTREAMin As StreamReader = New StreamReader(Application.StartupPath + "\" + Form2.TextBox3.Text + "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = tksecretFILESTREAMin.ReadLine
            My.Settings.Save()
            tksecretFILESTREAMin.Close()

            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)


            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each status In tw.RetweetedToMe

                ListView1.BeginUpdate()
                Dim item As New ListViewItem()
                item = ListView1.Items.Add(status.User.ScreenName.ToString())
                item.SubItems.Add(status.Text.ToString())
                item.SubItems.Add(status.CreatedAtLocalTime.ToString())
                item.SubItems.Add(status.ID.ToString())
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox("Unable to refresh.")
        End Try
    End Sub
End Class
