Imports System.Xml.Linq
Imports Program = TwitterProject.My.MyProject
Imports ProgramSettings = TwitterProject.My.MySettings

''' <summary>
''' Each test builds its own TestStore before any sign-in, then drives Form2, Form3 and Form1 and
''' checks the windows, the store and the per-account token files.
''' </summary>
Public Class SignInTests
    <Fact>
    Public Sub SigningInWithTokenFilesOpensTheMainWindowOnTheAccount()
        Ui.Run(Sub()
                   Dim store As New TestStore(TestStore.Standard())
                   Using boxes As New MessageBoxes()
                       Dim main = TestStore.SignIn("alice", "1111", boxes)
                       Assert.True(main.Visible)
                       Assert.False(Program.Forms.Form2.Visible)
                       Assert.Equal("TRocket - alice", main.Text)
                       ' For alice these are her follower count, her following count (bob) and her
                       ' post count (post 1), each 1 in the standard store.
                       Assert.Equal({"1", "1", "1"}, {main.ToolStripStatusLabel2.Text, main.ToolStripStatusLabel4.Text, main.ToolStripStatusLabel6.Text})
                       Assert.Equal(New Uri(Path.Combine(store.Folder, "face.png")).AbsoluteUri, main.PictureBox1.ImageLocation)
                       ' alice's home timeline: her posts and bob's, newest first, in four columns.
                       Dim rows = main.ListView1.Items.Cast(Of ListViewItem)().ToList()
                       ' The fourth column holds the status id; bob's 4, her own 1 and bob's 2
                       ' sort newest first as 4, 2, 1.
                       Assert.Equal({"4", "2", "1"}, rows.Select(Function(r) r.SubItems(3).Text))
                       Assert.Equal({"bob", "bob again"}, {rows(0).SubItems(0).Text, rows(0).SubItems(1).Text})
                       ' Background C0DEED takes the link colour 006699 from bgpic's table.
                       Assert.NotNull(main.BackgroundImage)
                       Assert.Equal(Color.FromArgb(&H0, &H66, &H99).ToArgb(), main.Label3.ForeColor.ToArgb())
                       Assert.Equal(Color.FromArgb(&HC0, &HDE, &HED).ToArgb(), main.BackColor.ToArgb())
                       ' The rate figure goes down as calls are made: a second sign-in shows fewer hits left.
                       Dim before As Integer = CInt(main.ToolStripStatusLabel10.Text.Split("/"c)(0))
                       Assert.EndsWith("/350", main.ToolStripStatusLabel10.Text)
                       ' A second sign-in makes more calls, so the remaining count must drop below
                       ' the value read above, while the limit stays at 350.
                       TestStore.SignInAgain()
                       Assert.True(CInt(Program.Forms.Form1.ToolStripStatusLabel10.Text.Split("/"c)(0)) < before)
                       ' A plain sign-in shows no message box at all, not even the follow
                       ' question, because the standard store already has the follow-check file.
                       Assert.Empty(boxes.Texts)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TheFollowQuestionIsAskedOnceAndYesFollowsTheDeveloper()
        Ui.Run(Sub()
                   Dim store As New TestStore(TestStore.Standard())
                   Using boxes As New MessageBoxes With {.Answer = DialogResult.Yes}
                       TestStore.SignIn("alice", "1111", boxes)
                       ' Deleting _FollowCheck.dat makes the next sign-in ask the follow question
                       ' again; the file is the only record that it was asked.
                       File.Delete(TestStore.ProgramFile("alice", "_FollowCheck.dat"))
                       TestStore.SignInAgain()
                       Assert.Equal({"Would you like to follow the developer of this application?"}, boxes.Texts)
                       ' Yes adds the id of the store's last account to alice's follows after
                       ' bob's 2, and writes the check file again.
                       Assert.Equal("2 32860339", store.Load().<account>.First().@follows)
                       Assert.True(File.Exists(TestStore.ProgramFile("alice", "_FollowCheck.dat")))
                       ' The third sign-in finds the file and asks nothing, so the box count stays
                       ' at one.
                       TestStore.SignInAgain()
                       Assert.True(Program.Forms.Form1.Visible)
                       Assert.Single(boxes.Texts)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub WithoutTheDevelopersAccountYesStillLoadsTheTimeline()
        Ui.Run(Sub()
                   Dim data As XElement = TestStore.Standard()
                   ' Removing the last account takes away the account Yes would follow; the test
                   ' needs the question alone as a box, the full three-row timeline and follows
                   ' unchanged at "2".
                   data.<account>.Last().Remove()
                   Dim store As New TestStore(data)
                   Using boxes As New MessageBoxes With {.Answer = DialogResult.Yes}
                       TestStore.SignIn("alice", "1111", boxes)
                       File.Delete(TestStore.ProgramFile("alice", "_FollowCheck.dat"))
                       TestStore.SignInAgain()
                       Assert.Single(boxes.Texts)
                       Assert.Equal(3, Program.Forms.Form1.ListView1.Items.Count)
                       Assert.Equal("2", store.Load().<account>.First().@follows)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub AuthorizingANewAccountWritesItsTokenFilesAndOpensTheMainWindow()
        Ui.Run(Sub()
                   Dim store As New TestStore(TestStore.Standard())
                   ' Leftover newbob files are cleared, and an empty check file is put in place so
                   ' the follow question can't add a second box to the count at the end.
                   TestStore.DeleteProgramFiles("newbob")
                   File.WriteAllText(TestStore.ProgramFile("newbob", "_FollowCheck.dat"), "")
                   Using boxes As New MessageBoxes()
                       Program.Forms.Form2.Show()
                       Program.Forms.Form2.TextBox3.Text = "newbob"
                       ' With no token files for newbob, Form2 opens the authorize window Form3
                       ' instead of Form1.
                       Program.Forms.Form2.Button1.PerformClick()
                       Dim authorize = Program.Forms.Form3
                       Assert.True(authorize.Visible)
                       Assert.False(Program.Forms.Form1.Visible)
                       Assert.StartsWith("http://localhost/oauth/authorize?oauth_token=", authorize.TextBox1.Text)
                       ' A wrong PIN gives one "Invalid PIN" box, writes no token file and leaves
                       ' Form3 open for another try.
                       authorize.TextBox2.Text = "9999"
                       authorize.Button1.PerformClick()
                       Assert.Equal({"Invalid PIN"}, boxes.Texts)
                       Assert.False(File.Exists(TestStore.ProgramFile("newbob", "_OAuthtk.dat")))
                       Assert.True(authorize.Visible)
                       authorize.TextBox2.Text = "2222"
                       ' The PIN 2222 belongs to account 2, so the token is bound to bob, and
                       ' Form1's title shows bob even though the local files are named after
                       ' newbob.
                       authorize.Button1.PerformClick()
                       Assert.False(authorize.Visible)
                       Dim token As String = File.ReadAllText(TestStore.ProgramFile("newbob", "_OAuthtk.dat"))
                       Dim secret As String = File.ReadAllText(TestStore.ProgramFile("newbob", "_OAuthtkST.dat"))
                       ' Both files must match one token element of the store, with its account
                       ' id, so the saved pair is one the store issued.
                       Assert.Contains(store.Load().<token>, Function(t) t.@token = token AndAlso t.@secret = secret AndAlso t.@account = "2")
                       Assert.Equal("TRocket - bob", Program.Forms.Form1.Text)
                       Assert.Single(boxes.Texts)
                   End Using
                   ' Removing the newbob files after the Using block keeps later runs from finding
                   ' an authorized newbob.
                   TestStore.DeleteProgramFiles("newbob")
               End Sub)
    End Sub

    <Fact>
    Public Sub ABlankAccountNameOpensNothing()
        Ui.Run(Sub()
                   Using boxes As New MessageBoxes()
                       Program.Forms.Form2.Show()
                       ' A name of only a space shows one box and opens neither the authorize
                       ' window nor the main window.
                       Program.Forms.Form2.TextBox3.Text = " "
                       Program.Forms.Form2.Button1.PerformClick()
                       Assert.Single(boxes.Texts)
                       Assert.False(Program.Forms.Form1.Visible)
                       Assert.False(Program.Forms.Form3.Visible)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ASampleAccountSignsInOnTheSampleStore()
        Ui.Run(Sub()
                   ' The sample files live in a stubs folder somewhere above the test binaries, so
                   ' the search climbs parent folders until it finds one.
                   Dim sample As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
                   While Not Directory.Exists(Path.Combine(sample.FullName, "stubs"))
                       sample = sample.Parent
                   End While
                   Dim folder As String = Path.Combine(sample.FullName, "stubs", "TwitterVB2")
                   Dim store As New TestStore(XElement.Load(Path.Combine(folder, "sample-store.xml")))
                   ' The sample store's images are copied next to its XML under images, where the
                   ' program looks for them when it builds carol's timeline.
                   Directory.CreateDirectory(Path.Combine(store.Folder, "images"))
                   For Each image As String In Directory.GetFiles(Path.Combine(folder, "images"))
                       File.Copy(image, Path.Combine(store.Folder, "images", Path.GetFileName(image)))
                   Next
                   Using boxes As New MessageBoxes()
                       Dim main = TestStore.SignIn("carol", "3333", boxes)
                       Assert.Equal("TRocket - carol", main.Text)
                       ' Carol's timeline in the sample store has 12 rows, and signing in there
                       ' shows no box.
                       Assert.Equal(12, main.ListView1.Items.Count)
                       Assert.Empty(boxes.Texts)
                   End Using
               End Sub)
    End Sub
End Class
