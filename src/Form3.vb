Imports System.IO
Imports TwitterVB2

''' <summary>
''' Authorizes a new account: shows the address where the user approves the program, takes the PIN
''' shown there and saves the account's token files under the name typed in Form2.
''' </summary>
Public Class Form3
    Dim tw As New TwitterAPI

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = tw.GetAuthorizationLink(My.Settings.ConsumerKey, My.Settings.ConsumerSecret)
        Try
            System.Diagnostics.Process.Start(TextBox1.Text)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A valid PIN writes the token and its secret, each on the first line of its own file, and
    ''' opens the main window.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If tw.ValidatePIN(TextBox2.Text) Then
            File.WriteAllText(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtk.dat", tw.OAuth_Token)
            File.WriteAllText(Application.StartupPath & "\" & Form2.TextBox3.Text & "_OAuthtkST.dat", tw.OAuth_TokenSecret)
            Form1.Show()
            Form2.Hide()
            Me.Hide()
        Else
            MsgBox("Invalid PIN")
        End If
    End Sub
End Class
