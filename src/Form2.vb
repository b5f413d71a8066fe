Imports System.IO

''' <summary>
''' The sign-in window, where the program starts. The account name in TextBox3 names the token files
''' that Form1 reads.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' An account whose two token files exist goes straight to the main window; any other goes to
    ''' Form3 to be authorized.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Trim(TextBox3.Text) = "" Then
            MsgBox("Type the name of your account.")
            Exit Sub
        End If
        If File.Exists(Application.StartupPath & "\" & TextBox3.Text & "_OAuthtk.dat") And File.Exists(Application.StartupPath & "\" & TextBox3.Text & "_OAuthtkST.dat") Then
            Form1.Show()
            Me.Hide()
        Else
            Form3.Show()
        End If
    End Sub
End Class
