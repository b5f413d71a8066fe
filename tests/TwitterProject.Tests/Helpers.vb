Imports System.Collections.Concurrent
Imports System.Drawing
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Xml.Linq
Imports Program = TwitterProject.My.MyProject
Imports ProgramSettings = TwitterProject.My.MySettings

''' <summary>Runs test bodies on one long-lived UI thread, where the program's default form instances live.</summary>
Public Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim t As New Thread(Sub()
                                For Each item As Action In Work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Public Sub Run(ByVal body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        Work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ExceptionDispatchInfo.Capture(ex)
                     Finally
                         CloseAll()
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>Pumps the UI thread until the condition holds, for at most ten seconds.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(10)
        While Not condition() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>Disposes the program's forms without closing them, so that Form1's End is never reached.</summary>
    Private Sub CloseAll()
        Program.Forms.Form1 = Nothing
        Program.Forms.Form3 = Nothing
        Program.Forms.Form4 = Nothing
        Program.Forms.Form5 = Nothing
        Program.Forms.Form2 = Nothing
    End Sub
End Module

''' <summary>
''' While it lives, closes every message box the program shows, keeping its text, and answers it
''' with the given result. Under Mono a message box is a MessageBoxForm with its text in msgbox_text.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>What is typed into an InputBox, which under Mono is a plain Form with a TextBox.</summary>
    Public Reply As String = ""
    Private WithEvents Ticker As New System.Windows.Forms.Timer With {.Interval = 30, .Enabled = True}

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                Texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.DialogResult = Answer
            ElseIf box.GetType() Is GetType(Form) AndAlso box.Visible Then
                box.Controls.OfType(Of TextBox)().Single().Text = Reply
                box.AcceptButton.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class

''' <summary>A store of the TwitterVB2 stand-in made for one test, and the program's files for its accounts.</summary>
Public Class TestStore
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "twitterproject-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly File As String = Path.Combine(Folder, "store.xml")

    ''' <summary>alice follows bob; bob follows alice and carol; carol follows nobody; 32860339 is the developer.</summary>
    Public Shared Function Standard() As XElement
        Return <store>
                   <account id="1" screenName="alice" pin="1111" image="face.png" background="bg.png" backgroundColor="C0DEED" linkColor="0084B4" follows="2" favorites="3"/>
                   <account id="2" screenName="bob" pin="2222" image="face.png" background="bg.png" backgroundColor="352726" linkColor="D02B55" follows="1 3"/>
                   <account id="3" screenName="carol" pin="3333" image="face.png" background="bg.png" backgroundColor="FFF04D" linkColor="0099CC"/>
                   <account id="32860339" screenName="dev" pin="4444" image="face.png" background="bg.png" backgroundColor="9AE4E8" linkColor="0084B4"/>
                   <status id="1" author="1" created="2026-12-01T08:00:00Z">alice says hello</status>
                   <status id="2" author="2" created="2026-12-01T09:00:00Z">bob reads http://example.com/page</status>
                   <status id="3" author="3" created="2026-12-01T10:00:00Z">carol's only post</status>
                   <status id="4" author="2" created="2026-12-01T11:00:00Z">bob again</status>
                   <message id="1" sender="2" recipient="1" created="2026-12-01T08:30:00Z">hi alice</message>
                   <message id="2" sender="3" recipient="1" created="2026-12-01T09:30:00Z">carol writes to alice</message>
                   <message id="3" sender="1" recipient="2" created="2026-12-01T10:30:00Z">alice writes to bob</message>
               </store>
    End Function

    Public Sub New(ByVal data As XElement)
        Directory.CreateDirectory(Folder)
        data.Save(File)
        For Each image As String In {"face.png", "bg.png"}
            Using picture As New Bitmap(8, 8)
                picture.Save(Path.Combine(Folder, image), Imaging.ImageFormat.Png)
            End Using
        Next
        Environment.SetEnvironmentVariable("TWITTERVB2_STORE", File)
    End Sub

    Public Function Load() As XElement
        Return XElement.Load(File)
    End Function

    ''' <summary>The program's own file name for an account: its folder, "\", the name and the suffix.</summary>
    Public Shared Function ProgramFile(ByVal account As String, ByVal suffix As String) As String
        Return Application.StartupPath & "\" & account & suffix
    End Function

    Public Shared Sub DeleteProgramFiles(ByVal account As String)
        For Each suffix As String In {"_OAuthtk.dat", "_OAuthtkST.dat", "_FollowCheck.dat"}
            IO.File.Delete(ProgramFile(account, suffix))
        Next
    End Sub

    ''' <summary>Has the stand-in issue a token pair for the PIN's account and writes the two token files.</summary>
    Public Shared Sub WriteTokens(ByVal account As String, ByVal pin As String)
        Dim api As New TwitterVB2.TwitterAPI()
        api.GetAuthorizationLink(ProgramSettings.Default.ConsumerKey, ProgramSettings.Default.ConsumerSecret)
        Assert.True(api.ValidatePIN(pin))
        IO.File.WriteAllText(ProgramFile(account, "_OAuthtk.dat"), api.OAuth_Token)
        IO.File.WriteAllText(ProgramFile(account, "_OAuthtkST.dat"), api.OAuth_TokenSecret)
    End Sub

    ''' <summary>
    ''' Signs in as the program's user does: Form2 with the account name, then its button. The follow
    ''' question is taken as already asked.
    ''' </summary>
    Public Shared Function SignIn(ByVal account As String, ByVal pin As String, ByVal boxes As MessageBoxes) As Global.TwitterProject.Form1
        DeleteProgramFiles(account)
        WriteTokens(account, pin)
        IO.File.WriteAllText(ProgramFile(account, "_FollowCheck.dat"), "")
        Program.Forms.Form2.Show()
        Program.Forms.Form2.TextBox3.Text = account
        Program.Forms.Form2.Button1.PerformClick()
        Return Program.Forms.Form1
    End Function

    ''' <summary>On the UI thread, makes a store (the standard one unless given), signs in and runs the body.</summary>
    Public Shared Sub SignedIn(ByVal account As String, ByVal pin As String, ByVal body As Action(Of Global.TwitterProject.Form1, MessageBoxes, TestStore), Optional ByVal data As XElement = Nothing)
        Ui.Run(Sub()
                   Dim store As New TestStore(If(data, Standard()))
                   Using boxes As New MessageBoxes()
                       body(SignIn(account, pin, boxes), boxes, store)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Disposes the main window and signs in again with the name already in Form2.</summary>
    Public Shared Sub SignInAgain()
        Program.Forms.Form1 = Nothing
        Program.Forms.Form2.Show()
        Program.Forms.Form2.Button1.PerformClick()
    End Sub
End Class

''' <summary>What a user's clicks, keys and selections do, through the controls' own events.</summary>
Public Module Act
    ''' <summary>Raises an event of a control through its protected On... method, as the user's action would.</summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    Public Function Ids(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(3).Text).ToArray()
    End Function

    Public Sub Pick(ByVal list As ListView, ByVal id As String)
        list.Items.Cast(Of ListViewItem)().First(Function(r) r.SubItems(3).Text = id).Selected = True
    End Sub
End Module
