''' <summary>The program's jobs, each done through Form1 as a user does it, against Dovecot.</summary>
<Collection("Pop3")>
Public Class JobTests

    ''' <summary>
    ''' One Pop3Server is shared by every test in the Pop3 collection, so the mailbox outlives each
    ''' test and must be refilled.
    ''' </summary>
    Private ReadOnly Server As Pop3Server

    ''' <summary>
    ''' A new instance is made for each test, and Fill empties new and cur first, so every test
    ''' starts from the same three messages.
    ''' </summary>
    Public Sub New(ByVal Server As Pop3Server)
        Me.Server = Server
        Server.Fill(Pop3Server.Three)
    End Sub

    <Fact>
    Public Sub StartShowsTitleColumnsAndSavedAccount()
        ' The first run saves Account. The second passes Nothing, so Run deletes Set.dat and saves
        ' no settings at all.
        Run(Account, Sub(F)
                         Assert.Equal("メール指定受信 2.0.0", F.Text)
                         ' Six columns, as in the row strings below: number, subject, name,
                         ' address, date and a last column that holds the Message-ID.
                         Assert.Equal(6, F.ListView1.Columns.Count)
                         Assert.Equal("アカウント名:テスト", F.ToolStripStatusLabel2.Text)
                     End Sub)
        Run(Nothing, Sub(F) Assert.Equal("アカウント未設定", F.ToolStripStatusLabel2.Text))
    End Sub

    <Fact>
    Public Sub SettingsAreSavedShownAndLoadedAgain()
        Run(Nothing, Sub(F)
                         ' The handler is registered before the click. If Button2 shows the dialog
                         ' modally, PerformClick returns only once the dialog has closed, and the
                         ' Timer ticks inside that dialog's message loop.
                         WhenShown("FrSetting", Sub(D)
                                                    Dim S As FrSetting = D
                                                    S.TextBox1.Text = "新しい口座" : S.TextBox2.Text = "localhost"
                                                    S.TextBox3.Text = "test" : S.TextBox4.Text = "secret" : S.CheckBox1.Checked = True
                                                    S.Button1.PerformClick()
                                                End Sub)
                         F.Button2.PerformClick()
                         Assert.Equal("アカウント名:新しい口座", F.ToolStripStatusLabel2.Text)
                     End Sub)
        ' SettingsFolder and FileN keep the test's paths after Run, so LoadData reads back the
        ' file that FrSetting's Button1 wrote.
        LoadData()
        ' The fields are in FrSetting's order, and a checked CheckBox1 gives "1".
        Assert.Equal("新しい口座" & vbTab & "localhost" & vbTab & "test" & vbTab & "secret" & vbTab & "1", Setting(0))
    End Sub

    <Fact>
    Public Sub ListAsksThePasswordAndShowsDecodedHeaders()
        ' Only the last tab is followed by "1", so this empties the fifth field and the stored
        ' password goes unused.
        Run(Account.Replace(vbTab & "1", vbTab), Sub(F)
                                                     WhenShown("passinput", Sub(D)
                                                                                CType(D, passinput).TextBox1.Text = "secret"
                                                                                CType(D, passinput).Button1.PerformClick()
                                                                            End Sub)
                                                     RunJob(F, F.Button1)
                                                     Assert.Equal("3件のメッセージがあります", Status(F))
                                                     ' The subjects and names are decoded from
                                                     ' ISO-2022-JP and UTF-8 B-words. The address loses
                                                     ' its angle brackets, but the Message-ID keeps them,
                                                     ' because GetHeader returns the trimmed value as it
                                                     ' stands.
                                                     Assert.Equal({"1|一番目のお知らせ|山田 太郎|yamada@example.com|" & Local(10) & "|<m1@example.com>",
                                                                   "2|二番目のお知らせ|鈴木 一郎|suzuki@example.com|" & Local(11) & "|<m2@example.com>",
                                                                   "3|三番目のお知らせ|山田 太郎|yamada@example.com|" & Local(12) & "|<m3@example.com>"}, Rows(F))
                                                 End Sub)
    End Sub

    Private Shared Function Local(ByVal Day As Integer) As String
        ' The headers say 12:00 +0000, so GetDate yields that UTC time in the machine's zone: at
        ' +0900, Local(10) is 2026/12/10 21:00:00. The escaped slashes keep "/" whatever the
        ' culture's date separator.
        Return New DateTime(2026, 12, Day, 12, 0, 0, DateTimeKind.Utc).ToLocalTime.ToString("yyyy\/MM\/dd HH:mm:ss")
    End Function

    <Fact>
    Public Sub LoginFailuresEndTheRunWithTheirMessage()
        ' The server answers PASS with -ERR. Answer throws that line as an IOException, and the
        ' status is expected to show it, with Button1 usable again.
        Run(Account.Replace("secret", "wrong"), Sub(F)
                                                    RunJob(F, F.Button1)
                                                    Assert.StartsWith("-ERR", Status(F))
                                                    Assert.True(F.Button1.Enabled)
                                                End Sub)
        ' An empty server name is expected to end the run with this status.
        Run(Account.Replace("localhost", ""), Sub(F)
                                                  RunJob(F, F.Button1)
                                                  Assert.Equal("サーバー異常です", Status(F))
                                              End Sub)
        Run(Account.Replace(vbTab & "1", vbTab), Sub(F)
                                                     ' Closing the dialog without pressing its Button1 is
                                                     ' expected to end the run with this status.
                                                     WhenShown("passinput", Sub(D) D.Close())
                                                     RunJob(F, F.Button1)
                                                     Assert.Equal("パスワードが違います。", Status(F))
                                                 End Sub)
    End Sub

    <Fact>
    Public Sub OldestFirstAndRange()
        Run(Account, Sub(F)
                         RunJob(F, F.古い方からToolStripMenuItem)
                         Assert.Equal({"3", "2", "1"}, Numbers(F))
                         ' Two InputBoxes with this title are answered 2 and then 3, in turn. They
                         ' are registered before the click that opens them.
                         AnswerInput("範囲指定読込", "2", "3")
                         RunJob(F, F.範囲を指定して読込ToolStripMenuItem)
                         ' The range is expected to give only messages 2 and 3, listed in the same
                         ' top-to-bottom order as the full list above.
                         Assert.Equal({"3", "2"}, Numbers(F))
                     End Sub)
    End Sub

    <Fact>
    Public Sub CountShowsAMessageBox()
        Dim Seen As String = Nothing
        Run(Account, Sub(F)
                         ' Seen receives the message box text. It is asserted after Run, once the
                         ' UI thread has been joined.
                         AnswerMsgBox(DialogResult.OK, Sub(T) Seen = T)
                         RunJob(F, F.ToolStripMenuItem2)
                     End Sub)
        Assert.Equal("3件のメッセージがあります。", Seen)
    End Sub

    Private Shared Function Folder() As String
        ' The folder is deleted recursively and then recreated, so the file assertions see only
        ' this test's files.
        Dim Dir As String = Path.Combine(Path.GetTempPath, "sitei-tests-saved")
        If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
        Return Directory.CreateDirectory(Dir).FullName
    End Function

    ''' <summary>Drops a folder on the label, as a user drags it from a file manager.</summary>
    Private Shared Sub DropFolder(ByVal F As Form1, ByVal Dir As String)
        ' FileDrop data holds an array of paths, as a drag from a file manager supplies it.
        Dim Dt As New DataObject(DataFormats.FileDrop, New String() {Dir})
        ' No real drag happens, so the protected OnDragDrop is invoked directly, with zero key
        ' state and coordinates.
        Raise(F.Label1, "OnDragDrop", New DragEventArgs(Dt, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    <Fact>
    Public Sub SamplingSavesAndListsEveryNthMessage()
        Dim Dir As String = Folder()
        Run(Account, Sub(F)
                         ' With no folder chosen the folder dialog opens, and cancelling it starts no run.
                         AnswerInput("サンプリング読込", "2")
                         WhenShown("DialogForm", Sub(D) D.Close())
                         RunJob(F, F.サンプリング読込ToolStripMenuItem)
                         Assert.Empty(Numbers(F))
                         DropFolder(F, Dir)
                         AnswerInput("サンプリング読込", "2")
                         RunJob(F, F.サンプリング読込ToolStripMenuItem)
                         ' With an interval of 2 over three messages, the numbers run 1 To 3 Step
                         ' 2, which gives 1 and 3.
                         Assert.Equal({"1", "3"}, Numbers(F))
                         ' The sampled rows are what the filter rebuilds the list from.
                         WhenShown("FilterForm", Sub(D) CType(D, FilterForm).Button1.PerformClick())
                         F.フィルタリングToolStripMenuItem.PerformClick()
                         Assert.Equal({"1", "3"}, Numbers(F))
                         AnswerInput("サンプリング読込", "2")
                         RunJob(F, F.サンプリング読込ToolStripMenuItem)
                         ' This sampling saves the same two messages again into the same folder.
                         Assert.Equal("2件のメッセージを保存しました。", Status(F))
                     End Sub)
        ' Each subject is saved twice, and the second copy takes "(1)". Ordinal order puts "("
        ' (0x28) before "." (0x2E), so each "(1)" name sorts first.
        Assert.Equal({"一番目のお知らせ(1).eml", "一番目のお知らせ.eml", "三番目のお知らせ(1).eml", "三番目のお知らせ.eml"},
                     Directory.GetFiles(Dir).Select(Function(P) Path.GetFileName(P)).OrderBy(Function(N) N, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub SaveCheckedIntoTheDroppedFolder()
        Dim Dir As String = Folder()
        Run(Account, Sub(F)
                         RunJob(F, F.Button1)
                         ' Rows 0 and 2 hold messages 1 and 3.
                         F.ListView1.Items(0).Checked = True
                         F.ListView1.Items(2).Checked = True
                         DropFolder(F, Dir)
                         ' The drop is expected to show the dropped path in Label1.
                         Assert.Equal(Dir, F.Label1.Text)
                         RunJob(F, F.Button3)
                         Assert.Equal("2件のメッセージを保存しました。", Status(F))
                         ' The checked messages are saved a second time, which adds "(1)" copies
                         ' beside the first files.
                         RunJob(F, F.受信して保存ToolStripMenuItem)
                     End Sub)
        ' The saved text must equal the sent message exactly. ReadLines ends each line with CRLF,
        ' which matches the CRLF endings of Mail's text.
        Assert.Equal(Pop3Server.Three()(0), File.ReadAllText(Path.Combine(Dir, "一番目のお知らせ.eml")))
        Assert.Equal(Pop3Server.Three()(2), File.ReadAllText(Path.Combine(Dir, "三番目のお知らせ(1).eml")))
        ' Two files from Button3 and two from the second save.
        Assert.Equal(4, Directory.GetFiles(Dir).Length)
    End Sub

    <Fact>
    Public Sub DeleteCheckedRenumbersAndKeepsChangedRows()
        Run(Account, Sub(F)
                         RunJob(F, F.Button1)
                         F.ListView1.Items(0).Checked = True
                         F.ListView1.Items(1).Checked = True
                         ' The confirmation box is answered Yes before the click that shows it.
                         AnswerMsgBox(DialogResult.Yes)
                         RunJob(F, F.サーバーから削除ToolStripMenuItem)
                         Assert.Equal("2件のメッセージを削除しました。", Status(F))
                         ' Deleted rows show "--". Message 3 becomes number 1, as the server
                         ' numbers it after the deletions; deletion runs from the highest number
                         ' down.
                         Assert.Equal({"--", "--", "1"}, Numbers(F))
                         Assert.Equal("削除しました。", F.ListView1.Items(1).SubItems(5).Text)
                         Assert.Equal(Color.Gray, F.ListView1.Items(0).ForeColor)
                     End Sub)
        ' Only message 3 remains once the run has sent QUIT.
        Assert.Equal({Pop3Server.Three()(2)}, Server.Held())

        ' Message 1 goes away on the server, so message 2 on the server is no longer row 2's.
        Server.Fill(Pop3Server.Three)
        Run(Account, Sub(F)
                         RunJob(F, F.Button1)
                         ' The server now holds the old messages 2 and 3, so its number 2 is a
                         ' different message from row 1's.
                         Server.Fill(Pop3Server.Three.Skip(1).ToArray)
                         F.ListView1.Items(1).Checked = True
                         AnswerMsgBox(DialogResult.Yes)
                         RunJob(F, F.サーバーから削除ToolStripMenuItem)
                         ' The header read for number 2 is not row 1's, so the row is expected to
                         ' be marked as failed, in red, and left on the server.
                         Assert.Equal("削除に失敗しました。", F.ListView1.Items(1).SubItems(5).Text)
                         Assert.Equal(Color.Red, F.ListView1.Items(1).ForeColor)
                     End Sub)
        ' Nothing was deleted: both refilled messages remain.
        Assert.Equal(2, Server.Held().Length)
    End Sub

    <Fact>
    Public Sub FilterByAddressAndPickedDatesWithoutReconnecting()
        Run(Account, Sub(F)
                         RunJob(F, F.Button1)
                         ' The server is emptied after listing. A reconnect would find no
                         ' messages, so the expected row can only come from the rows already
                         ' listed.
                         Server.Fill()
                         ' The start-date calendar is awaited here, while the end-date one is
                         ' awaited inside the FilterForm handler. Each WhenShown timer stops after
                         ' handling one form.
                         WhenShown("読込開始年月日の設定", Sub(D) PickDay(D, 11))
                         WhenShown("FilterForm", Sub(D)
                                                     Dim Fl As FilterForm = D
                                                     Fl.CheckBox1.Checked = True : Fl.TextBox1.Text = "yamada@example.com"
                                                     Fl.CheckBox2.Checked = True
                                                     WhenShown("読込終了年月日の設定", Sub(K) PickDay(K, 12))
                                                     Raise(Fl.Label1, "OnClick", EventArgs.Empty)
                                                     Raise(Fl.Label2, "OnClick", EventArgs.Empty)
                                                     Fl.Button1.PerformClick()
                                                 End Sub)
                         F.フィルタリングToolStripMenuItem.PerformClick()
                         ' The address filter keeps rows 1 and 3; the 11–12 range then drops row
                         ' 1, dated the 10th.
                         Assert.Equal({"3"}, Numbers(F))
                         ' The main window takes input again once the dialog has gone (Mono's own window state).
                         Dim Hw As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
                         Assert.True(Hw.GetProperty("Enabled").GetValue(Hw.GetMethod("ObjectFromHandle").Invoke(Nothing, {F.Handle})))
                     End Sub)
    End Sub

    Private Shared Sub PickDay(ByVal D As Form, ByVal Day As Integer)
        ' SetDate sets SelectionStart, so Button1 stores that day in PickedDate and sets
        ' DatePicked.
        Dim K As karennda = D
        K.MonthCalendar1.SetDate(New Date(2026, 12, Day))
        K.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub CopyAddressAndSortByColumn()
        Run(Account, Sub(F)
                         RunJob(F, F.Button1)
                         Clipboard.SetText("before")
                         ' With no row selected, the clipboard is expected to stay unchanged.
                         F.アドレスをToolStripMenuItem.PerformClick()
                         Assert.Equal("before", Clipboard.GetText)
                         F.ListView1.Items(1).Selected = True
                         F.アドレスをToolStripMenuItem.PerformClick()
                         Assert.Equal("suzuki@example.com", Clipboard.GetText)

                         ' Column 3 holds the address. "suzuki@…" sorts before the two "yamada@…"
                         ' rows, giving 2, 1, 3.
                         Raise(F.ListView1, "OnColumnClick", New ColumnClickEventArgs(3))
                         Assert.Equal({"2", "1", "3"}, Numbers(F))
                     End Sub)
    End Sub

    <Fact>
    Public Sub StopAndCloseDuringARun()
        ' Thirty messages keep the run going long enough for the first row to appear before it
        ' ends.
        Server.Fill(Enumerable.Range(1, 30).Select(Function(N) Pop3Server.Mail(N, "件名" & N, "名前", "a@example.com", "Thu, 10 Dec 2026 12:00:00 +0000")).ToArray)
        Dim Closed As Boolean, During As Action = Nothing
        Run(Account, Sub(F)
                         AddHandler F.FormClosed, Sub() Closed = True
                         ' Runs During once, as the first row comes in while the run goes on.
                         AddHandler F.ListView1.ColumnWidthChanged, Sub()
                                                                        If During Is Nothing OrElse F.ListView1.Items.Count = 0 Then Exit Sub
                                                                        ' During is cleared before it runs, so later
                                                                        ' column-width events do nothing.
                                                                        Dim A As Action = During : During = Nothing : A()
                                                                    End Sub
                         ' Pressing Button1 during a run is expected to stop it. PopControl checks
                         ' PopStart before each message, so only the first row is listed.
                         During = Sub() F.Button1.PerformClick()
                         RunJob(F, F.Button1)
                         Assert.Equal(1, F.ListView1.Items.Count)

                         During = Sub() F.Close()
                         RunJob(F, F.Button1)
                         ' Closing during a run is expected to stop the run but keep the form
                         ' open.
                         Assert.False(Closed)
                         Assert.Equal(1, F.ListView1.Items.Count)
                         ' Once the run has ended, closing works.
                         F.Close()
                         Assert.True(Closed)
                     End Sub)
    End Sub
End Class
