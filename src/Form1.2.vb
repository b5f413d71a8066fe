' Styles the main window from the account's profile and drives its timeline and direct-message
' views through the TwitterVB2 library. bgpic and getprofilepic pull the account's background
' image, colours and avatar into the form. The button and menu handlers delete, retweet or reload
' items, and switch which list and controls are visible. Each network handler first reloads the
' OAuth token and secret into My.Settings from two files named after Form2.TextBox3, then
' re-authenticates before calling the service, so both files must exist. ListView1 and ListView2
' rows share a four-column layout whose last column holds the item ID, which ListView1 selection
' copies into TextBox6 for Button2 and Button4 to act on.
Imports TwitterVB2
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the account's profile background image and colours to the form. The link colour
    ''' comes from the profile unless the background colour matches one of the pairs below. The Try
    ''' and Catch bodies are the same except that the Catch deletes the cached image first. Any
    ''' exception raised inside the Catch, such as a failed delete or download, is not caught here
    ''' and reaches the caller.
    ''' </summary>
    Public Sub bgpic()
        Try
            ' My.Computer.Network.DownloadFile without an overwrite flag throws when the target
            ' file already exists. So on any call after the first, profilepic.png is usually still
            ' present, this line throws, and the Catch path does the real work.
            My.Computer.Network.DownloadFile(tw.AccountInformation.ProfileBackgroundImageUrl, My.Application.Info.DirectoryPath + "\profilepic.png")
            ' The bytes are read into a MemoryStream rather than loading the image from the file
            ' path, so the Image holds no lock on profilepic.png, and the Catch path can later
            ' delete and replace it.
            Me.BackgroundImage = Image.FromStream(New MemoryStream(My.Computer.FileSystem.ReadAllBytes(My.Application.Info.DirectoryPath + "\profilepic.png")))
            ' TextBox9 and TextBox10 hold the background and link colours as bare hex digits with
            ' no leading '#'. The colour calls further down prepend the '#' themselves.
            TextBox9.Text = tw.AccountInformation.ProfileBackgroundColor
            TextBox10.Text = tw.AccountInformation.ProfileLinkColor
            ' Each branch compares TextBox9 with one exact six-character string and, on a match,
            ' overwrites the profile's link colour in TextBox10. Example: background "C0DEED" sets
            ' TextBox10 to "006699". A background with no match keeps whatever link colour the
            ' profile returned.
            If TextBox9.Text = "B2DFDA" Then
                TextBox10.Text = "006600"
            Else

                If TextBox9.Text = "C0DEED" Then
                    TextBox10.Text = "006699"
                Else

                    If TextBox9.Text = "C6E2EE" Then
                        TextBox10.Text = "0066CC"
                    Else

                        If TextBox9.Text = "EDECE9" Then
                            TextBox10.Text = "000000"
                        Else

                            If TextBox9.Text = "0099B9" Then
                                TextBox10.Text = "000000"
                            Else

                                If TextBox9.Text = "352726" Then
                                    TextBox10.Text = "CC9933"
                                Else

                                    If TextBox9.Text = "709397" Then
                                        TextBox10.Text = "FFCC99"
                                    Else

                                        If TextBox9.Text = "EBEBEB" Then
                                            TextBox10.Text = "000000"
                                        Else

                                            If TextBox9.Text = "8B542B" Then
                                                TextBox10.Text = "000000"
                                            Else

                                                If TextBox9.Text = "1A1B1F" Then
                                                    TextBox10.Text = "2FC2EF"
                                                Else

                                                    If TextBox9.Text = "642D8B" Then
                                                        TextBox10.Text = "FF0033"
                                                    Else

                                                        If TextBox9.Text = "FF6699" Then
                                                            ' Only this branch and the "131516" branch switch
                                                            ' the layout to Tile. Every other branch leaves
                                                            ' BackgroundImageLayout as it was, including a Tile
                                                            ' value set by an earlier call.
                                                            Me.BackgroundImageLayout = ImageLayout.Tile
                                                            TextBox10.Text = "B40B43"
                                                        Else

                                                            If TextBox9.Text = "BADFCD" Then
                                                                TextBox10.Text = "FF0000"
                                                            Else

                                                                If TextBox9.Text = "131516" Then
                                                                    Me.BackgroundImageLayout = ImageLayout.Tile
                                                                    TextBox10.Text = "009999"
                                                                Else

                                                                    If TextBox9.Text = "022330" Then
                                                                        TextBox10.Text = "0084B4"
                                                                    Else

                                                                        If TextBox9.Text = "9AE4E8" Then
                                                                            TextBox10.Text = "0084B4"
                                                                        Else

                                                                            If TextBox9.Text = "DBE9ED" Then
                                                                                TextBox10.Text = "000000"
                                                                            Else

                                                                                If TextBox9.Text = "ACDED6" Then
                                                                                    TextBox10.Text = "038543"
                                                                                Else

                                                                                    If TextBox9.Text = "FFF04D" Then
                                                                                        TextBox10.Text = "0099CC"
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' ColorTranslator.FromHtml parses "#" plus the six hex digits, so "#006699" gives a
            ' colour with R=0, G=102, B=153. Text that is not a valid colour makes FromHtml throw.
            ' In the Try block that sends control to the Catch, which repeats the download and
            ' throws again.
            Label3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label8.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label5.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel5.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel6.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel7.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel8.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel9.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel10.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            MenuToolStripMenuItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolsToolStripMenuItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            HelpToolStripMenuItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ' The background colour in TextBox9 fills the form, status strip and menu strip. The
            ' link colour set above goes on the labels, status labels and top-level menu items, so
            ' text and background colours come as a pair.
            Me.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox9.Text)
            StatusStrip1.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox9.Text)
            MenuStrip1.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox9.Text)
        Catch ex As Exception
            ' Removes the cached image so the following DownloadFile can write it again. If the
            ' file does not exist, this call throws, and because this is already the Catch block,
            ' the exception leaves bgpic.
            My.Computer.FileSystem.DeleteFile(My.Application.Info.DirectoryPath + "\profilepic.png")
            My.Computer.Network.DownloadFile(tw.AccountInformation.ProfileBackgroundImageUrl, My.Application.Info.DirectoryPath + "\profilepic.png")
            Me.BackgroundImage = Image.FromStream(New MemoryStream(My.Computer.FileSystem.ReadAllBytes(My.Application.Info.DirectoryPath + "\profilepic.png")))
            TextBox9.Text = tw.AccountInformation.ProfileBackgroundColor
            TextBox10.Text = tw.AccountInformation.ProfileLinkColor
            ' Same background-to-link colour mapping as in the Try block. A change to one table
            ' must be made in both places, or the result will depend on whether the first download
            ' failed.
            If TextBox9.Text = "B2DFDA" Then
                TextBox10.Text = "006600"
            Else

                If TextBox9.Text = "C0DEED" Then
                    TextBox10.Text = "006699"
                Else

                    If TextBox9.Text = "C6E2EE" Then
                        TextBox10.Text = "0066CC"
                    Else

                        If TextBox9.Text = "EDECE9" Then
                            TextBox10.Text = "000000"
                        Else

                            If TextBox9.Text = "0099B9" Then
                                TextBox10.Text = "000000"
                            Else

                                If TextBox9.Text = "352726" Then
                                    TextBox10.Text = "CC9933"
                                Else

                                    If TextBox9.Text = "709397" Then
                                        TextBox10.Text = "FFCC99"
                                    Else

                                        If TextBox9.Text = "EBEBEB" Then
                                            TextBox10.Text = "000000"
                                        Else

                                            If TextBox9.Text = "8B542B" Then
                                                TextBox10.Text = "000000"
                                            Else

                                                If TextBox9.Text = "1A1B1F" Then
                                                    TextBox10.Text = "2FC2EF"
                                                Else

                                                    If TextBox9.Text = "642D8B" Then
                                                        TextBox10.Text = "FF0033"
                                                    Else

                                                        If TextBox9.Text = "FF6699" Then
                                                            Me.BackgroundImageLayout = ImageLayout.Tile
                                                            TextBox10.Text = "B40B43"
                                                        Else

                                                            If TextBox9.Text = "BADFCD" Then
                                                                TextBox10.Text = "FF0000"
                                                            Else

                                                                If TextBox9.Text = "131516" Then
                                                                    Me.BackgroundImageLayout = ImageLayout.Tile
                                                                    TextBox10.Text = "009999"
                                                                Else

                                                                    If TextBox9.Text = "022330" Then
                                                                        TextBox10.Text = "0084B4"
                                                                    Else

                                                                        If TextBox9.Text = "9AE4E8" Then
                                                                            TextBox10.Text = "0084B4"
                                                                        Else

                                                                            If TextBox9.Text = "DBE9ED" Then
                                                                                TextBox10.Text = "000000"
                                                                            Else

                                                                                If TextBox9.Text = "ACDED6" Then
                                                                                    TextBox10.Text = "038543"
                                                                                Else

                                                                                    If TextBox9.Text = "FFF04D" Then
                                                                                        TextBox10.Text = "0099CC"
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            Label3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label8.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label5.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Label1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel1.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel2.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel3.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel4.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel5.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel6.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel7.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel8.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel9.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolStripStatusLabel10.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            MenuToolStripMenuItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            ToolsToolStripMenuItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            HelpToolStripMenuItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox10.Text)
            Me.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox9.Text)
            StatusStrip1.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox9.Text)
            MenuStrip1.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & TextBox9.Text)
        End Try
    End Sub
    ''' <summary>
    ''' Points PictureBox1 at the account's profile image URL and lets the PictureBox fetch it. Any
    ''' exception while reading the account information is swallowed, so the previous picture stays.
    ''' </summary>
    Public Sub getprofilepic()
        Try
            PictureBox1.ImageLocation = tw.AccountInformation.ProfileImageUrl
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the status whose ID is in TextBox6, then reloads the home timeline into ListView1
    ''' and shows the account's status count in ToolStripStatusLabel6.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Distinguishes the two failure messages: it turns True only once DeleteUpdate has
        ' returned, so a later failure while reloading the list reports a refresh error instead of
        ' a failed delete.
        Dim deleted As Boolean = False
        Try
            ' The token file name is the application folder, the text of Form2.TextBox3, and a
            ' suffix. For example, "ann" reads "ann_OAuthtk.dat". A missing file throws here
            ' before any network call is made.
            Dim sr1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            ' Only the first line of the file is used. An empty file makes ReadLine return
            ' Nothing, and that Nothing is what gets stored and passed to AuthenticateWith.
            My.Settings.m_strToken = sr1.ReadLine()
            My.Settings.Save()
            sr1.Close() 'member the reader stream

            Dim sr2 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = sr2.ReadLine()
            My.Settings.Save()
            sr2.Close() 'member the reader stream
            ' Authentication is redone on every call with the freshly read token pair, so
            ' replacing the .dat files takes effect at the next button press without a restart.
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ' CLng throws on an empty or non-numeric TextBox6. That happens after a view switch
            ' clears it, and such a failure reports "Unable to delete tweet." without any request
            ' being sent.
            tw.DeleteUpdate(CLng(TextBox6.Text))
            deleted = True
            MsgBox("Tweet deleted.")
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ' Builds one row per status. The columns are screen name, text, local creation time
            ' and ID, in that order. ListView1_SelectedIndexChanged reads indexes 0, 1 and 3, so
            ' the column order must stay in step with it.
            For Each status As TwitterVB2.TwitterStatus In tw.HomeTimeline
                ListView1.BeginUpdate()
                Dim item As New ListViewItem
                item = ListView1.Items.Add(status.User.ScreenName.ToString)
                item.SubItems.Add(status.Text.ToString)
                item.SubItems.Add(status.CreatedAtLocalTime.ToString)
                item.SubItems.Add(status.ID.ToString)
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
            ' The status count comes from the service rather than from decrementing the label,
            ' which corrects any drift left by Button4_Click's local increment.
            ToolStripStatusLabel6.Text = tw.AccountInformation.StatusesCount
        Catch ex As Exception
            MsgBox(If(deleted, "Unable to refresh.", "Unable to delete tweet."))
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected row's screen name, text and ID into ComboBox1, Textbox1 and TextBox6,
    ''' where the delete, retweet and quote handlers read them.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            If ListView1.SelectedItems.Count > 0 Then
                Dim item As ListViewItem = ListView1.SelectedItems(0)
                ComboBox1.Text = item.SubItems(0).Text
                Textbox1.Text = item.SubItems(1).Text
                ' Sub-item 3 is the ID column filled by the timeline loops, and sub-item 2, the
                ' time, is not copied anywhere.
                TextBox6.Text = item.SubItems(3).Text
            End If
            ' The comparison runs even when nothing is selected, using whatever ComboBox1 already
            ' holds. After TimelineToolStripMenuItem_Click, both ComboBox1 and TextBox3 are empty,
            ' so the worker does not start until a row is picked.
            If ComboBox1.Text = TextBox3.Text Then

            Else
                ' RunWorkerAsync throws if BackgroundWorker1 is still busy from an earlier
                ' selection. The empty Catch swallows that, so quick changes of selection can skip
                ' a run.
                BackgroundWorker1.RunWorkerAsync()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Retweets the status whose ID is in TextBox6, after reloading the token pair from the same
    ''' two files as the other handlers.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Dim sr1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            My.Settings.m_strToken = sr1.ReadLine()
            My.Settings.Save()
            sr1.Close() 'member the reader stream

            Dim sr2 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = sr2.ReadLine()
            My.Settings.Save()
            sr2.Close() 'member the reader stream
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            tw.Retweet(CLng(TextBox6.Text))
            ' Val turns the label text into a number and yields 0 for text that does not start
            ' with digits. So "41" becomes "42", while an empty label becomes "1". The value is
            ' only a local estimate until the next reload sets the real count.
            ToolStripStatusLabel6.Text = 1 + Val(ToolStripStatusLabel6.Text)
            MsgBox("Retweet successful")
        Catch ex As Exception
            MsgBox("Retweet unsuccessful")
        End Try

    End Sub

    Private Sub QuoteTweetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuoteTweetToolStripMenuItem.Click
        Try
            ' Label2's text is placed at both ends of the quote. With Label2 "Q", TextBox3 "ann"
            ' and Textbox1 "hi", TextBox2 becomes "Q@ann: hiQ". Note that TextBox3 here is this
            ' form's box, not the Form2.TextBox3 used for token file names.
            TextBox2.Text = Label2.Text & "@" & TextBox3.Text & ": " & Textbox1.Text & Label2.Text

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches the window to the direct-message view, then loads received messages into ListView2
    ''' and the followers' screen names into ComboBox3.
    ''' </summary>
    Private Sub MessagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessagesToolStripMenuItem.Click
        Try
            ' Reset to the same value by TimelineToolStripMenuItem_Click, so either view switch
            ' leaves varlolx as "f".
            varlolx = "f"
            PictureBox6.Visible = False
            ComboBox1.Text = ""
            Button15.Visible = False
            Button14.Visible = False
            Button13.Visible = False
            Button12.Enabled = False
            Button2.Visible = False
            MentionToolStripMenuItem.Visible = False
            ToolStripSeparator4.Visible = False

            Button12.Visible = True
            TextBox7.Text = "20"
            ' Of the menu items set here, only MessagesToolStripMenuItem ends checked, which keeps
            ' the check marks consistent with the visible list.
            TimelineToolStripMenuItem.Checked = False
            MessagesToolStripMenuItem.Checked = True
            FavoriteToolStripMenuItem.Checked = False
            RetweetToolStripMenuItem.Checked = False
            ToolStripMenuItem1.Checked = False
            ' Button4 is set visible here and hidden again further down. The later assignment
            ' wins, so it ends hidden in this view.
            Button4.Visible = True
            Button9.Visible = False
            Button10.Visible = False
            Button11.Visible = False
            RetweetedToMeToolStripMenuItem.Checked = False
            ComboBox3.Text = ""
            ComboBox2.Text = ""
            TextBox5.Text = ""
            TextBox4.Text = ""
            TextBox6.Text = ""
            TextBox2.Text = ""
            ListView2.Visible = True
            ListView1.Visible = False
            PictureBox2.Visible = False
            PictureBox3.Visible = True
            Label4.Visible = True
            TextBox4.Visible = True
            Label8.Visible = False
            Textbox1.Visible = False
            ComboBox3.Visible = True
            Button4.Visible = False
            Button1.Visible = False
            Button3.Visible = False
            Button5.Visible = True
            Button6.Visible = True
            Label5.Visible = True
            Label1.Text = "New Message:"
            Label3.Text = "Inbox:"
            ' Setting ImageLocation to an empty string clears the picture left over from the
            ' previous view.
            PictureBox3.ImageLocation = ""

            Button8.Visible = False
            Button7.Visible = False
            ' The tokens are read only after the view has switched. If a token file is missing,
            ' the messages view keeps the rows ListView2 had before, and the Catch says so.
            Dim sr1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            My.Settings.m_strToken = sr1.ReadLine()
            My.Settings.Save()
            sr1.Close() 'member the reader stream

            Dim sr2 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = sr2.ReadLine()
            My.Settings.Save()
            sr2.Close() 'member the reader stream
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

            ListView2.Items.Clear()
            ListView2.Items.Clear()
            ListView2.Items.Clear()
            ' Fills ListView2 with the same four-column layout as the timeline, with the sender's
            ' screen name in the first column and the message ID in the last.
            For Each message As TwitterVB2.TwitterDirectMessage In tw.DirectMessages()
                ListView2.BeginUpdate()
                Dim item As New ListViewItem
                item = ListView2.Items.Add(message.SenderScreenName.ToString)
                item.SubItems.Add(message.Text.ToString)
                item.SubItems.Add(message.CreatedAtLocalTime.ToString)
                item.SubItems.Add(message.ID.ToString)
                ListView2.Refresh()
                ListView2.EndUpdate()
            Next
            ' The follower list is loaded only after the messages. If DirectMessages fails,
            ' control jumps to the Catch and ComboBox3 keeps its earlier entries.
            ComboBox3.Items.Clear()
            ComboBox3.Items.Clear()
            ComboBox3.Items.Clear()
            ' Only screen names are added, so the ComboBox3 text is just a screen name.
            For Each usr As TwitterVB2.TwitterUser In tw.Followers
                ComboBox3.Items.Add(usr.ScreenName)
            Next
        Catch ex As Exception
            MsgBox("Unable to load the list.")

        End Try

    End Sub

    ''' <summary>
    ''' Switches the window back to the timeline view and reloads ListView1 from the home timeline.
    ''' </summary>
    Private Sub TimelineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimelineToolStripMenuItem.Click
        Try
            varlolx = "f"
            PictureBox6.Visible = False
            ComboBox1.Text = ""
            ' Button2, Button7 and Button4 are disabled here, and nothing in this handler enables
            ' them again. They stay disabled after this view switch until some other code enables
            ' them.
            Button2.Enabled = False
            Button7.Enabled = False
            Button4.Enabled = False
            Button15.Visible = False
            Button14.Visible = False
            Button13.Visible = False
            Button2.Visible = True
            MentionToolStripMenuItem.Visible = True
            ToolStripSeparator4.Visible = True

            Button12.Visible = False
            TextBox7.Text = "20"
            TimelineToolStripMenuItem.Checked = True
            MessagesToolStripMenuItem.Checked = False
            FavoriteToolStripMenuItem.Checked = False
            RetweetToolStripMenuItem.Checked = False
            ToolStripMenuItem1.Checked = False
            Button10.Visible = False
            Button11.Visible = False
            RetweetedToMeToolStripMenuItem.Checked = False
            Button4.Visible = True
            Button9.Visible = False
            TextBox6.Text = ""
            TextBox2.Text = ""
            ComboBox1.Text = ""
            ' Clearing this form's TextBox3 together with ComboBox1 makes the two equal, which
            ' stops ListView1_SelectedIndexChanged from starting BackgroundWorker1 until a row
            ' sets ComboBox1. Token file names come from Form2.TextBox3, so they are not affected.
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
            Button1.Visible = True
            Button3.Visible = True
            Button5.Visible = False
            Button6.Visible = False
            Label5.Visible = False
            Label1.Text = "Status Update:"
            Label3.Text = "Timeline:"
            PictureBox2.ImageLocation = ""
            Textbox1.Text = ""
            Button8.Visible = False
            ' Button7 is made visible, though it is still disabled from earlier in this handler.
            Button7.Visible = True
            ' As in the messages view, the tokens are read after the controls have already
            ' switched. A missing token file leaves the timeline view showing ListView1's previous
            ' rows and reports the error.
            Dim sr1 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat")
            My.Settings.m_strToken = sr1.ReadLine()
            My.Settings.Save()
            sr1.Close() 'member the reader stream

            Dim sr2 As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat")
            My.Settings.m_strTokenSecret = sr2.ReadLine()
            My.Settings.Save()
            sr2.Close() 'member the reader stream
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)

            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ' Same row layout as Button2_Click. The selection handler depends on the ID staying at
            ' sub-item 3.
            For Each status As TwitterVB2.TwitterStatus In tw.HomeTimeline
                ListView1.BeginUpdate()
                Dim item As New ListViewItem
                item = ListView1.Items.Add(status.User.ScreenName.ToString)
                item.SubItems.Add(status.Text.ToString)
                item.SubItems.Add(status.CreatedAtLocalTime.ToString)
                item.SubItems.Add(status.ID.ToString)
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            MsgBox("Unable to load the list.")
        End Try
    End Sub
    ''' <summary>
    ''' End stops the process at once. No FormClosing or FormClosed handlers run, and the Catch-free
    ''' path means no further code in this form executes.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub
End Class
