Imports System.Diagnostics
Imports System.Reflection
Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The project's Dovecot script, started once for all tests with a mailbox of its own.</summary>
Public Class Pop3Server
    Implements IDisposable

    Public ReadOnly Maildir As String

    Public Sub New()
        Maildir = Script(Path.Combine(Path.GetTempPath, "sitei-tests")).Trim
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Script("stop")
    End Sub

    Private Shared Function Script(ByVal Arg As String) As String
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(Dir, "scripts", "pop3-server.sh"))
            Dir = Path.GetDirectoryName(Dir.TrimEnd("/"c))
        Loop
        Dim P As Process = Process.Start(New ProcessStartInfo("bash", "scripts/pop3-server.sh " & Arg) With {
            .WorkingDirectory = Dir, .UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Out As String = P.StandardOutput.ReadToEnd
        P.WaitForExit()
        If P.ExitCode <> 0 Then Throw New Exception("pop3-server.sh " & Arg & " failed")
        Return Out
    End Function

    ''' <summary>Empties the mailbox, then puts these messages in, in order.</summary>
    Public Sub Fill(ByVal ParamArray Msgs As String())
        For Each Folder As String In {"new", "cur"}
            For Each F As String In Directory.GetFiles(Path.Combine(Maildir, "..", Folder))
                File.Delete(F)
            Next
        Next
        For I As Integer = 0 To Msgs.Length - 1
            File.WriteAllText(Path.Combine(Maildir, Date.Now.Ticks & "." & (1000 + I) & ".sitei"), Msgs(I))
        Next
    End Sub

    Public Function Held() As String()
        Return Directory.GetFiles(Path.Combine(Maildir, "..", "new")).Concat(Directory.GetFiles(Path.Combine(Maildir, "..", "cur"))) _
            .Select(Function(F) File.ReadAllText(F)).ToArray
    End Function

    ''' <summary>A message whose subject and sender name are MIME encoded words (B) in Charset.</summary>
    Public Shared Function Mail(ByVal N As Integer, ByVal Subject As String, ByVal Name As String, ByVal Address As String,
                                ByVal Day As String, Optional ByVal Charset As String = "ISO-2022-JP") As String
        Dim Enc As Func(Of String, String) = Function(S) "=?" & Charset & "?B?" & Convert.ToBase64String(Encoding.GetEncoding(Charset).GetBytes(S)) & "?="
        Return "From: " & Enc(Name) & " <" & Address & ">" & vbCrLf & "Subject: " & Enc(Subject) & vbCrLf &
            "Date: " & Day & vbCrLf & "Message-ID: <m" & N & "@example.com>" & vbCrLf & vbCrLf & "body " & N & vbCrLf
    End Function

    Public Shared Function Three() As String()
        Return {Mail(1, "一番目のお知らせ", "山田 太郎", "yamada@example.com", "Thu, 10 Dec 2026 12:00:00 +0000"),
                Mail(2, "二番目のお知らせ", "鈴木 一郎", "suzuki@example.com", "Fri, 11 Dec 2026 12:00:00 +0000", "UTF-8"),
                Mail(3, "三番目のお知らせ", "山田 太郎", "yamada@example.com", "Sat, 12 Dec 2026 12:00:00 +0000")}
    End Function

End Class

<CollectionDefinition("Pop3")>
Public Class Pop3Collection
    Implements ICollectionFixture(Of Pop3Server)
End Class

''' <summary>Runs Form1 as the program does, on a UI thread of its own, and answers its dialogs.</summary>
Public Module Ui

    Public Const Account As String = "テスト" & vbTab & "localhost" & vbTab & "test" & vbTab & "secret" & vbTab & "1"

    ''' <summary>Saves Settings into a settings file of the test's own, then opens Form1 and runs Body.</summary>
    Public Sub Run(ByVal Settings As String, ByVal Body As Action(Of Form1))
        Dim Err As Exception = Nothing
        Dim T As New Thread(
            Sub()
                Try
                    SettingsFolder = Path.Combine(Path.GetTempPath, "sitei-tests-settings")
                    FileN = Path.Combine(SettingsFolder, "Set.dat")
                    File.Delete(FileN)
                    If Settings IsNot Nothing Then
                        Setting = {Settings}
                        SaveData()
                    End If
                    AddressFilterEnabled = False : DateFilterEnabled = False
                    Using F As New Form1
                        F.Show()
                        Body(F)
                        WaitFor(Function() F.Button1.Text = "メールリスト取得")
                    End Using
                Catch ex As Exception
                    Err = ex
                End Try
            End Sub)
        T.SetApartmentState(ApartmentState.STA)
        T.Start()
        T.Join()
        If Err IsNot Nothing Then Throw New Exception(Err.Message, Err)
    End Sub

    ''' <summary>Handles the form's messages until Cond holds; fails after 20 seconds.</summary>
    Public Sub WaitFor(ByVal Cond As Func(Of Boolean))
        Dim Deadline As Date = Date.Now.AddSeconds(20)
        Do Until Cond()
            If Date.Now > Deadline Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Runs Act on the form one of the given type or caption once it is open (a modal dialog).</summary>
    Public Sub WhenShown(ByVal Match As String, ByVal Act As Action(Of Form))
        Dim Tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Tm.Tick,
            Sub()
                For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
                    If F.Visible AndAlso (F.GetType.Name = Match OrElse F.Text = Match) Then
                        Tm.Stop()
                        If F.InvokeRequired Then F.Invoke(Act, F) Else Act(F)
                        Exit For
                    End If
                Next
            End Sub
        Tm.Start()
    End Sub

    ''' <summary>Answers the InputBoxes with this title in turn: types each text and presses OK.</summary>
    Public Sub AnswerInput(ByVal Title As String, ByVal ParamArray Texts As String())
        WhenShown(Title, Sub(F)
                             F.Controls.OfType(Of TextBox).First.Text = Texts(0)
                             F.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                             If Texts.Length > 1 Then AnswerInput(Title, Texts.Skip(1).ToArray)
                         End Sub)
    End Sub

    ''' <summary>Answers the next message box with Result and hands its text to Seen.</summary>
    Public Sub AnswerMsgBox(ByVal Result As DialogResult, Optional ByVal Seen As Action(Of String) = Nothing)
        WhenShown("MessageBoxForm", Sub(F)
                                        If Seen IsNot Nothing Then Seen(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                                        F.DialogResult = Result
                                    End Sub)
    End Sub

    ''' <summary>Raises a control's protected event method, as a click, drop or header click does.</summary>
    Public Sub Raise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        Target.GetType.GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    ''' <summary>The list's rows, each as its columns joined by |.</summary>
    Public Function Rows(ByVal F As Form1) As String()
        Return F.ListView1.Items.Cast(Of ListViewItem).Select(
            Function(It) String.Join("|", It.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(S) S.Text))).ToArray
    End Function

    ''' <summary>The list's Mail No. column, top to bottom.</summary>
    Public Function Numbers(ByVal F As Form1) As String()
        Return F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.Text).ToArray
    End Function

    Public Function Status(ByVal F As Form1) As String
        Return F.ToolStripStatusLabel1.Text
    End Function

    ''' <summary>Clicks the control or menu item, then waits until the run it started has ended.</summary>
    Public Sub RunJob(ByVal F As Form1, ByVal Item As Object)
        Item.PerformClick()
        WaitFor(Function() F.Button1.Text = "メールリスト取得")
    End Sub

End Module
