' Handles the main form's compose box, link clicks in the message view, tray hide and restore,
' exit, logout, and a search that fills ListView1. Each edit of TextBox2 recomputes the character
' counter and sets whether the send buttons are enabled. Logout and search both build per-user
' file paths from Form2.TextBox3.Text, so that value must be set before either runs. Search
' reloads the token and secret from those files into My.Settings and passes them to
' tw.AuthenticateWith. It then resets the form's controls to a search-results layout before adding
' rows.
Imports TwitterVB2
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MentionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Trim makes text of only spaces count as empty, which disables Button3 and Button6 and
        ' hides Button15. Non-empty text re-enables both buttons but does not show Button15 again.
        If Trim(TextBox2.Text) = "" Then
            Button3.Enabled = False
            Button6.Enabled = False
            Button15.Visible = False
        Else
            Button3.Enabled = True
            Button6.Enabled = True
        End If
        ' Shows the characters remaining out of 140. For example, 150 typed characters gives -10,
        ' and the Integer result is converted to the label's string implicitly.
        ToolStripStatusLabel8.Text = -TextBox2.Text.Length + 140
    End Sub
    Private Sub TextBox4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles TextBox4.LinkClicked
        Dim link As Uri = Nothing
        Dim text As String = e.LinkText
        If Not Uri.TryCreate(text, UriKind.Absolute, link) AndAlso text.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then
            Uri.TryCreate("http://" & text, UriKind.Absolute, link)
        End If
        ' Only http and https URIs are passed to Process.Start, so other schemes such as file or
        ' mailto are ignored.
        If link IsNot Nothing AndAlso (link.Scheme = Uri.UriSchemeHttp OrElse link.Scheme = Uri.UriSchemeHttps) Then
            System.Diagnostics.Process.Start(link.AbsoluteUri)
        End If
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        TextBox4.Copy()
    End Sub
    Private Sub HideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideToolStripMenuItem.Click
        ' Hiding the form and showing the tray icon go together. ToolStripMenuItem4 and a
        ' double-click on the icon reverse both steps.
        Me.Visible = False
        NotifyIcon1.Visible = True
        NotifyIcon1.ShowBalloonTip(5000, Me.Text, "Minimized to system tray.", System.Windows.Forms.ToolTipIcon.Info)
    End Sub
    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        ' The icon is hidden before End so it does not stay in the tray after the process stops.
        ' End terminates at once, without the usual form closing events.
        NotifyIcon1.Visible = False
        End
    End Sub
    Private Sub LogoutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogoutToolStripMenuItem1.Click
        ' Deletes both token files for the user named in Form2.TextBox3, so the next run finds no
        ' saved credentials. File.Delete does nothing when a file is already absent.
        File.Delete(My.Application.Info.DirectoryPath & "\" & Form2.TextBox3.Text & "_" & "OAuthtkST.dat")
        File.Delete(My.Application.Info.DirectoryPath & "\" & Form2.TextBox3.Text & "_" & "OAuthtk.dat")
        NotifyIcon1.Visible = False
        End
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Me.Visible = True
        NotifyIcon1.Visible = False
    End Sub
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Visible = True
        NotifyIcon1.Visible = False
    End Sub
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        Try
            Dim searchread As IO.StreamReader
            ' Only the first line of each file is read. The token file and the secret file must
            ' both exist, otherwise the Catch shows the generic message.
            searchread = New IO.StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_" & "OAuthtk.dat")
            My.Settings.m_strToken = searchread.ReadLine()
            My.Settings.Save()
            searchread.Close()

            Dim searchread2 As IO.StreamReader
            searchread2 = New IO.StreamReader(Application.StartupPath & "\" & Form2.TextBox3.Text & "_" & "OAuthtkST.dat")
            My.Settings.m_strTokenSecret = searchread2.ReadLine()
            My.Settings.Save()
            searchread2.Close()

            ' Authentication runs before the empty-query check, so an empty query still reads both
            ' files and authenticates.
            tw.AuthenticateWith(consumer, consumersecret, My.Settings.m_strToken, My.Settings.m_strTokenSecret)
            If TextBox11.Text = "" Then
                MsgBox("No search string found.")
            Else
                Label3.Text = "Search Results:"
                ComboBox1.Text = ""
                PictureBox6.Visible = False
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
                ' TextBox7 is set to 20, which matches the RecordsPerPage value used in the
                ' request below.
                TextBox7.Text = "20"
                TimelineToolStripMenuItem.Checked = False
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
                PictureBox2.ImageLocation = ""
                Textbox1.Text = ""
                Button8.Visible = False
                Button7.Visible = True
                ListView1.Items.Clear()
                ListView1.Items.Clear()
                ListView1.Items.Clear()

                Dim request As New TwitterSearchParameters()
                ' The query text and a requested page size of 20 go into the search parameters.
                request.Add(TwitterSearchParameterNames.Query, TextBox11.Text)
                request.Add(TwitterSearchParameterNames.RecordsPerPage, 20)

                For Each result As TwitterSearchResult In tw.Search(request)
                    ' Each result becomes one row, with columns for author, content, local
                    ' creation time and ID, added between BeginUpdate and EndUpdate.
                    ListView1.BeginUpdate()
                    Dim lvi As New ListViewItem
                    lvi = ListView1.Items.Add(result.AuthorName.ToString)
                    lvi.SubItems.Add(result.Content.ToString)
                    lvi.SubItems.Add(result.CreatedAtLocalTime.ToString)
                    lvi.SubItems.Add(result.ID.ToString)
                    ListView1.Refresh()
                    ListView1.EndUpdate()
                Next
            End If
        Catch ex As Exception
            ' Any exception ends here, including missing token files, a failed authentication or a
            ' failed request.
            MsgBox("Can not search. Something went wrong.")
        End Try
    End Sub
End Class
