' Runs the main window of a desktop client that reads and posts to Twitter through the TwitterVB2
' library. Load, the refresh button and the post button each read the access token and token
' secret from two per-account .dat files beside the executable, whose names come from
' Form2.TextBox3. They copy these into My.Settings and authenticate the shared tw object with them
' before calling it. All three then rebuild ListView1 from the home timeline, one row per status.
' Two background workers look up a chosen author's profile picture off the UI thread and pass the
' name and picture address to their completion handlers, which set the controls. A user close only
' hides the window to the tray, while FormClosed disposes Form2 and Form3 and ends the process.
Imports TwitterVB2
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control fields are declared WithEvents so the Handles clauses on the methods below can bind
    ''' to their events.
    ''' </summary>
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimelineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel8 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents FavoriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents RetweetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RetweetedToMeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Textbox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents SelectAllToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FollowersToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FollowingToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShortenALinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer

    ''' <summary>
    ''' One API object serves every handler; it is authenticated again before each post or refresh,
    ''' not only once at load.
    ''' </summary>
    Public tw As New TwitterVB2.TwitterAPI
    ''' <summary>
    ''' Read from settings once, when the form is constructed, so a later change to ConsumerKey or
    ''' ConsumerSecret isn't seen by this instance.
    ''' </summary>
    Dim consumer As String = My.Settings.ConsumerKey
    Dim consumersecret As String = My.Settings.ConsumerSecret
    ''' <summary>
    ''' In the shown code it only creates the empty follow-check marker file during load.
    ''' </summary>
    Dim oWrite As StreamWriter

    ''' <summary>
    ''' Switches the window to the timeline view, authenticates, posts TextBox2, then reloads the
    ''' timeline; posted lets the Catch tell a failed post from a failed reload.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim posted As Boolean = False
        Try
            Button2.Visible = True
            TextBox7.Text = "20"
            Button14.Visible = False
            Button13.Visible = False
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
            Button8.Visible = False
            Button7.Visible = True
            Label3.Text = "Timeline:"
            TimelineToolStripMenuItem.Checked = True
            MessagesToolStripMenuItem.Checked = False
            FavoriteToolStripMenuItem.Checked = False
            ' For an account name N in Form2.TextBox3, this reads the first line of "<startup
            ' folder>\N_OAuthtk.dat"; a missing file throws and lands in the Catch before anything
            ' is posted.
            Dim token As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk" & ".dat")
            My.Settings.m_strToken = token.ReadLine
            My.Settings.Save()
            token.Close()
            Dim tokensecret As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST" & ".dat")
            My.Settings.m_strTokenSecret = tokensecret.ReadLine()
            My.Settings.Save()
            tokensecret.Close()
            ' Both token values must already be in My.Settings here, so the two file reads have to
            ' come first.
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ' A minus sign in ToolStripStatusLabel8 is taken to mean the text is too long. The
            ' method returns before Update, so nothing is sent, though the view switch above has
            ' already happened.
            If ToolStripStatusLabel8.Text.Contains("-") Then
                MsgBox("Your Tweet was over 140 characters. You'll have to be more clever.")
                Exit Sub
            End If
            ' posted is set only after Update returns, so an exception thrown by Update itself
            ' reports "Unable to tweet."
            tw.Update(TextBox2.Text)
            posted = True
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ' Items.Add creates the row with the screen name as column 0, and the three SubItems
            ' become columns 1 to 3: text, local time and status id.
            For Each td As TwitterVB2.TwitterStatus In tw.HomeTimeline()
                ListView1.BeginUpdate()
                Dim itm As New ListViewItem
                itm = ListView1.Items.Add(td.User.ScreenName.ToString) ' mandatory, implicitly adds 1 sub item
                itm.SubItems.Add(td.Text.ToString) ' text
                itm.SubItems.Add(td.CreatedAtLocalTime.ToString) ' time of tweet
                itm.SubItems.Add(td.ID.ToString) ' id of tweet
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
            ' Assigning the count to Text relies on implicit conversion to a string.
            ToolStripStatusLabel6.Text = tw.AccountInformation().StatusesCount
            MsgBox("Tweeted successfully.")
        Catch ex As Exception
            ' A failure after the post was sent is only a failed reload.
            MsgBox(If(posted, "Tweeted successfully, but unable to refresh.", "Unable to tweet."))
        End Try
    End Sub


    ''' <summary>
    ''' End stops the process at once, so nothing after it runs. The empty Catch only keeps a failed
    ''' Dispose from showing an error.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Form2.Dispose()
            Form3.Dispose()
            End
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only UserClosing is cancelled, which hides the window to the tray. Closes for other reasons,
    ''' such as system shutdown, proceed to FormClosed. The balloon timeout is 5000 milliseconds.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Visible = False
                NotifyIcon1.Visible = True
                NotifyIcon1.ShowBalloonTip(5000, Text, "Minimized to system tray.", ToolTipIcon.Info)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Authenticates, fills the status bar, title and timeline, and asks once per account about
    ''' following. Any failure outside the inner Try blocks ends the application.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The tray icon is shown only while loading; both the success path and the Catch hide
            ' it again.
            NotifyIcon1.Visible = True
            NotifyIcon1.ShowBalloonTip(5000, "TRocket", "Loading your tweets...", ToolTipIcon.Info)
            TextBox2.Select()
            Dim token As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk" & ".dat")
            My.Settings.m_strToken = token.ReadLine
            My.Settings.Save()
            token.Close()
            Dim tokensecret As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST" & ".dat")
            My.Settings.m_strTokenSecret = tokensecret.ReadLine()
            My.Settings.Save()
            tokensecret.Close()
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            getprofilepic()
            ToolStripStatusLabel2.Text = tw.AccountInformation().FollowersCount
            ToolStripStatusLabel4.Text = tw.AccountInformation().FriendsCount
            ToolStripStatusLabel6.Text = tw.AccountInformation().StatusesCount
            ' The "/350" is fixed text appended to the remaining-hits count, not a value read from
            ' the service.
            ToolStripStatusLabel10.Text = tw.RateLimit_RemainingHits & "/350"
            ' TextBox8 keeps the screen name; the title and the tooltip on PictureBox1 are built
            ' from it.
            TextBox8.Text = tw.AccountInformation().ScreenName
            Text = "TRocket - " & tw.AccountInformation().ScreenName
            ToolTip1.SetToolTip(PictureBox1, TextBox8.Text)
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each td As TwitterVB2.TwitterStatus In tw.HomeTimeline
                ListView1.BeginUpdate()
                Dim itm As New ListViewItem
                itm = ListView1.Items.Add(td.User.ScreenName.ToString) ' mandatory, implicitly adds 1 sub item
                itm.SubItems.Add(td.Text.ToString) ' text
                itm.SubItems.Add(td.CreatedAtLocalTime.ToString)  ' time of tweet
                itm.SubItems.Add(td.ID.ToString) ' id of tweet
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
            bgpic()
            Try
                ' The marker file records that the question was already asked for this account
                ' name. If it exists, nothing is asked.
                If File.Exists(Application.StartupPath & "\" & Form2.TextBox3.Text & "_FollowCheck.dat") Then

                Else
                    Try
                        ' The marker is created before the question is shown, so answering No, or
                        ' a failed Follow, still prevents the question next time.
                        oWrite = File.CreateText(Application.StartupPath & "\" & Form2.TextBox3.Text & "_FollowCheck.dat")
                        oWrite.Close()
                        Dim reply As DialogResult
                        reply = MessageBox.Show("Would you like to follow the developer of this application?", "TRocket - Follow Developer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                        If reply = System.Windows.Forms.DialogResult.Yes Then
                            ' Follows the account with this fixed numeric id, only on Yes; errors
                            ' are swallowed so loading continues.
                            tw.Follow(32860339)
                        Else

                        End If
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try
            NotifyIcon1.Visible = False
        Catch ex As Exception
            ' Reached, for example, when the token files are missing at startup; the message is
            ' shown and End terminates the process.
            NotifyIcon1.Visible = False
            MsgBox("Unable to load the application properly... Try restarting it.")
            End
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the counts and the timeline without switching views or posting, with the same file
    ''' reads and authentication as the post button.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            TextBox7.Text = "20"
            Dim token As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk" & ".dat")
            My.Settings.m_strToken = token.ReadLine
            My.Settings.Save()
            token.Close()
            Dim tokensecret As New StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST" & ".dat")
            My.Settings.m_strTokenSecret = tokensecret.ReadLine()
            My.Settings.Save()
            tokensecret.Close()
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            ToolStripStatusLabel2.Text = tw.AccountInformation().FollowersCount
            ToolStripStatusLabel4.Text = tw.AccountInformation().FriendsCount
            ToolStripStatusLabel6.Text = tw.AccountInformation().StatusesCount
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            ListView1.Items.Clear()
            For Each td As TwitterVB2.TwitterStatus In tw.HomeTimeline()
                ListView1.BeginUpdate()
                Dim itm As New ListViewItem
                itm = ListView1.Items.Add(td.User.ScreenName.ToString) ' mandatory, implicitly adds 1 sub item
                itm.SubItems.Add(td.Text.ToString) ' text
                itm.SubItems.Add(td.CreatedAtLocalTime.ToString) ' time of tweet
                itm.SubItems.Add(td.ID.ToString) ' id of tweet
                ListView1.Refresh()
                ListView1.EndUpdate()
            Next
        Catch ex As Exception
            ' Any failure, from missing token files to the service call, ends here, and ListView1
            ' may be left cleared or partly filled.
            MsgBox("Unable to refresh.")
        End Try

    End Sub

    ''' <summary>
    ''' Run by the workers off the UI thread: reads the name in the combo box on the UI thread and looks up
    ''' that account's picture. It returns the name and the picture's address.
    ''' </summary>
    Private Function LookUpPicture(ByVal box As ComboBox) As String()
        ' Invoke blocks the worker until the UI thread has run the lambda, so the name is read
        ' from the control on the thread that owns it. The returned Object is converted to String
        ' implicitly.
        Dim name As String = Invoke(Function() box.Text)
        ' The index order matters: both completion handlers read the name from index 0 and the
        ' picture address from index 1. ShowUser runs on the worker thread.
        Return {name, tw.ShowUser(name).ProfileImageUrl}
    End Function

    ''' <summary>
    ''' Looks up the picture of the author chosen in ComboBox1; the controls are set in RunWorkerCompleted.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' An exception here isn't raised on the UI thread; BackgroundWorker captures it in the
        ' completion event's e.Error.
        e.Result = LookUpPicture(ComboBox1)
    End Sub

    ''' <summary>
    ''' Shows the author's picture and keeps the author's name in TextBox3, which the selection handler
    ''' compares against and the quote reads. A failed lookup changes nothing.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' e.Error is checked first because reading e.Result after the work failed throws instead
        ' of returning a value.
        If e.Error Is Nothing Then
            PictureBox2.ImageLocation = e.Result(1)
            TextBox3.Text = e.Result(0)
        End If
    End Sub

    ''' <summary>
    ''' The same for the sender chosen in ComboBox2 in the messages view: PictureBox3 and TextBox5.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Shares LookUpPicture with the first worker, so its result has the same name-then-address
        ' layout.
        e.Result = LookUpPicture(ComboBox2)
    End Sub

    ''' <summary>
    ''' As with the first worker, a failed lookup leaves PictureBox3 and TextBox5 unchanged.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If e.Error Is Nothing Then
            PictureBox3.ImageLocation = e.Result(1)
            TextBox5.Text = e.Result(0)
        End If
    End Sub

    Private Sub SelectAllToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem2.Click
        ' Selects the whole status text in the RichTextBox TextBox2.
        TextBox2.SelectAll()
    End Sub

    Private Sub SelectAllToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem3.Click
        ' Selects all text in TextBox4, the RichTextBox shown or hidden by the view switches.
        TextBox4.SelectAll()
    End Sub

    ''' <summary>
    ''' Asks for a link, has the link-shortening service at My.Settings.ShortenerUrl shorten it and puts
    ''' the short link into TextBox2 where the caret stands. An empty answer does nothing.
    ''' </summary>
    Private Sub ShortenALinkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShortenALinkToolStripMenuItem.Click
        ' InputBox returns an empty string both on Cancel and on an empty answer, so both exit
        ' here.
        Dim link As String = InputBox("Link to shorten:", "TwitterProject - Shorten a Link")
        If link = "" Then Exit Sub
        Try
            Using client As New System.Net.WebClient()
                ' EscapeDataString encodes the whole link as one query value; for example "a b&c"
                ' becomes "a%20b%26c", so characters like & or ? don't split the query. The
                ' response body is inserted as is, replacing any selected text, or at the caret
                ' when nothing is selected.
                TextBox2.SelectedText = client.DownloadString(My.Settings.ShortenerUrl & Uri.EscapeDataString(link))
            End Using
        Catch ex As Exception
            ' The Using block has already disposed the client by the time this message appears.
            MsgBox("Unable to shorten the link.")
        End Try
    End Sub
End Class
