''' <summary>
''' Lists the screen names of the accounts whom the account follows.
''' </summary>
Public Class Form5
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            For Each usr As TwitterVB2.TwitterUser In Form1.tw.Friends()
                ListBox1.Items.Add(usr.ScreenName)
            Next
        Catch ex As Exception
            MsgBox("Unable to load the list.")
        End Try
    End Sub
End Class
