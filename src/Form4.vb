''' <summary>
''' Lists the screen names of the accounts who follow the account.
''' </summary>
Public Class Form4
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            For Each usr As TwitterVB2.TwitterUser In Form1.tw.Followers()
                ListBox1.Items.Add(usr.ScreenName)
            Next
        Catch ex As Exception
            MsgBox("Unable to load the list.")
        End Try
    End Sub
End Class
