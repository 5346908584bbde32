' Drives a mail-list window over a PopControl session. Menu and button handlers set a mode number
' in Poc.Mde and fill Poc.ReadIndex or Poc.DelIndex from the checked rows. StartMail and ReStart
' then read the account from Setting(0) and run Poc.ReadStart on a background thread. Poc reports
' back through events: the handlers answer each message by setting Poc.PStop, count successes and
' failures in SvCnt and ErCnt, keep header rows in MailList so the filter can rebuild the view,
' and update controls through Invoke. Button1's caption is the session state: the idle caption
' starts a run, "中断" requests a stop, and "中断処置中" waits until PopEnd or PopError calls M_Rst.
Imports System.Text
Imports System.Threading
Imports System.Threading.Thread
Imports System.IO
Public Partial Class Form1

    Public Delegate Sub ChangeList(ByVal Data As String)
    ''' <summary>
    ''' ChangeText wraps any one-string UI method for Invoke; ChangeStatus, List_Add and ListAdd all
    ''' go through it.
    ''' </summary>
    Public Delegate Sub ChangeText(ByVal Data As String)
    Public Delegate Sub MdReset()
    ''' <summary>
    ''' Worker thread that runs Poc.ReadStart; ReStart creates a new one for each session.
    ''' </summary>
    Private Trd As Thread

    ''' <summary>
    ''' Message count from the last SendMsgCnt event; PopEnd reports it for modes that have no save
    ''' or delete summary.
    ''' </summary>
    Private MemoryMailCount As Integer
    Private SvAds As String, DlAds As String
    ''' <summary>
    ''' SvCnt and ErCnt count successful and failed messages; the save, sampling and delete commands
    ''' reset them before starting, and PopEnd reports them.
    ''' </summary>
    Private SvCnt As Integer, ErCnt As Integer

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to Poc's events; the same instance is reused
    ''' for every session.
    ''' </summary>
    Private WithEvents Poc As New PopControl

    ''' <summary>
    ''' Reads the tab-separated Setting(0): index 1 is the server, 2 the user name, 3 the stored
    ''' password and 4 the flag for using it. On any failure it resets the buttons through M_Rst and
    ''' returns without starting a thread.
    ''' </summary>
    Public Sub ReStart()

        Dim StA As String() = Setting(0).Split(vbTab)

        ' Refuses a blank server field and one that IsNumeric accepts once its dots are removed.
        If IsNumeric(Replace(StA(1), ".", "")) = True OrElse Trim(StA(1)) = "" Then
            ToolStripStatusLabel1.Text = "サーバー異常です"
            M_Rst()
            Exit Sub
        End If

        ' With flag "1" the stored password is used; otherwise the passinput dialog is shown, and
        ' the run goes ahead only if Password is non-empty after it closes.
        If StA(4) = "1" Then
            Password = StA(3)
        Else
            Password = ""

            Dim Pif As New passinput
            Pif.ShowDialog()

            If Password = "" Then
                ToolStripStatusLabel1.Text = "パスワードが違います。"
                M_Rst()
                Exit Sub
            End If

        End If

        With Poc
            .PopStart = True
            .PopServer = StA(1)
            .UserName = StA(2)
            .Password = Password
        End With

        ' IsBackground keeps the worker from holding the process open after the form closes.
        Trd = New Thread(AddressOf ReadStart)
        Trd.IsBackground = True
        Trd.Start()

    End Sub

    Public Sub ReadStart()
        Poc.ReadStart()
    End Sub

    ''' <summary>
    ''' Each reported deletion counts as a success; DelView then greys the row for Poc.MailIndex on
    ''' the UI thread.
    ''' </summary>
    Private Sub Poc_DeleteMsg(ByVal Data As String) Handles Poc.DeleteMsg
        SvCnt += 1
        Invoke(New MdReset(AddressOf DelView))

    End Sub

    ''' <summary>
    ''' Expects a tab-separated row of at least six fields (number, subject, sender, address, date,
    ''' ID). The row goes into MailList, so ReFil can rebuild it later, and into the view as six
    ''' columns.
    ''' </summary>
    Private Sub List_Add(ByVal DataS As String)

        Dim AH As String() = DataS.Split(vbTab)
        MailList.Add(DataS)

        With ListView1.Items

            With .Add(AH(0))

                With .SubItems

                    For I As Integer = 1 To 5
                        .Add(AH(I))
                    Next

                End With

            End With

        End With

    End Sub

    ''' <summary>
    ''' Builds the closing summary from the mode and the counters. For example, mode 1 with SvCnt 3
    ''' and ErCnt 1 gives the "saved 3, failed 1" text, while SvCnt 0 with ErCnt 1 gives only the
    ''' failure text.
    ''' </summary>
    Private Sub Poc_PopEnd(ByVal Data As String) Handles Poc.PopEnd
        Dim Msg As New ChangeText(AddressOf ChangeStatus)

        Try

            Dim StT As String
            Select Case Poc.Mde
                Case 1, 2

                    Select Case ErCnt

                        Case 0
                            StT = SvCnt.ToString & "件のメッセージを保存しました。"
                        Case Else

                            Select Case SvCnt
                                Case 0
                                    StT = "メッセージを保存することが出来ませんでした。"
                                Case Else
                                    StT = SvCnt.ToString & "件のメッセージを保存しましたが、" & ErCnt.ToString & "件のメッセージの保存に失敗しました。"

                            End Select

                    End Select

                Case 10, 11

                    Select Case ErCnt

                        Case 0
                            StT = SvCnt.ToString & "件のメッセージを削除しました。"
                        Case Else
                            StT = SvCnt.ToString & "件のメッセージを削除しましたが、" & ErCnt.ToString & "件のメッセージの削除に失敗しました。"

                    End Select

                Case Else
                    StT = IIf(MemoryMailCount = 0, "メッセージはありません", MemoryMailCount.ToString & "件のメッセージがあります")

            End Select

            Invoke(Msg, StT)

        Catch exception As Exception
            Invoke(Msg, "例外エラー")
        Finally
            ' Finally returns the buttons to idle even when building the text throws, so a pending
            ' stop or close request can complete.
            Invoke(New MdReset(AddressOf M_Rst))
        End Try

    End Sub

    ''' <summary>
    ''' Shows the error text and restores the idle caption, which also lets the form close again.
    ''' </summary>
    Private Sub Poc_PopError(ByVal Data As String) Handles Poc.PopError
        Invoke(New ChangeText(AddressOf ChangeStatus), Data)
        Invoke(New MdReset(AddressOf M_Rst))
    End Sub

    Private Sub Poc_PopMsg(ByVal Data As String) Handles Poc.PopMsg
        Invoke(New ChangeText(AddressOf ChangeStatus), Data)
    End Sub

    ''' <summary>
    ''' Handles a fully received message by saving it as an .eml file in Label1's folder and
    ''' counting the outcome. The Finally block sets PStop to 1 on every path, including the early
    ''' Exit Sub, because Exit Sub inside Try still runs Finally.
    ''' </summary>
    Private Sub Poc_SendMsg(ByVal Data As String) Handles Poc.SendMsg
        Dim Matched As Boolean
        Dim Row As String()

        Try

            Dim Sub1 As String = Trim(MimeControl.Subject(Data))
            Dim Fm1 As String = Trim(MimeControl.FromName(Data))
            Dim Fa1 As String = Trim(MimeControl.FromAdd(Data))
            Dim Dt1 As String = Trim(MimeControl.GetDate(Data))
            Dim Md1 As String = Trim(MimeControl.MsgID(Data))

            ' The file name is the subject with invalid characters removed, cut to 10 characters.
            ' For example, "Weekly: report/draft" becomes "Weekly reportdraft" and then "Weekly
            ' rep.eml".
            Dim DH As String = SafeFileName(Sub1)
            If DH.Length > 10 Then
                DH = Mid(DH, 1, 10)
            End If

            DH = Path.Combine(Label1.Text, DH & ".eml")
            ' A False result counts the message as failed, and nothing is written.
            If MakeUniqueFileName(DH) = False Then
                ErCnt += 1
                Exit Sub
            End If

            Select Case Poc.Mde

                Case 1
                    '指定読込

                    ' A message is saved only when subject, sender name, address, date and ID all
                    ' equal one checked row. The mail number in Row(0) is not compared. With no
                    ' checked rows, Matched stays False and the message counts as a failure.
                    For I As Integer = 0 To Poc.ReadIndex.Count - 1

                        Row = Poc.ReadIndex(I).ToString.Split(vbTab)

                        If Sub1 = Row(1) AndAlso Fm1 = Row(2) AndAlso _
                            Fa1 = Row(3) AndAlso Dt1 = Row(4) AndAlso Md1 = Row(5) Then
                            Matched = True
                            Exit For
                        End If
                        Matched = False
                    Next

                    If Matched = True Then
                        File.WriteAllText(DH, Data, AsciiEncoding)
                        SvCnt += 1
                    Else
                        ErCnt += 1

                    End If

                ' Sampling mode saves every delivered message without comparing it and also lists
                ' it under Poc.MailIndex.
                Case 2
                    File.WriteAllText(DH, Data, AsciiEncoding)
                    SvCnt += 1
                    Invoke(New ChangeText(AddressOf List_Add), Poc.MailIndex.ToString & vbTab & Sub1 & vbTab & Fm1 & vbTab & Fa1 & vbTab & Dt1 & vbTab & Md1)


            End Select

        Catch exception As Exception
            ErCnt += 1
        Finally
            Poc.PStop = 1

        End Try

    End Sub

    ''' <summary>
    ''' Receives the server's message count as text; Val gives 0 for non-numeric text. A count of
    ''' zero answers PStop 1, and any other count answers PStop 2.
    ''' </summary>
    Private Sub Poc_SendMsgCnt(ByVal Data As String) Handles Poc.SendMsgCnt

        ' Count-only mode shows the number, keeps it for the closing status and ends without
        ' touching the list.
        If Poc.Mde = 50 Then
            MemoryMailCount = Val(Data)
            MsgBox(Val(Data).ToString & "件のメッセージがあります。")
            Poc.PStop = 1
            Exit Sub
        End If

        Select Case Val(Data)

            Case 0
                MemoryMailCount = 0
                Poc.PStop = 1
            Case Else
                MemoryMailCount = Val(Data)
                Poc.PStop = 2
        End Select

    End Sub

    ''' <summary>
    ''' Handles header-only data. In delete mode it checks the current message against the checked
    ''' rows before answering; in the other modes it records the header row.
    ''' </summary>
    Private Sub Poc_SendMsgTop(ByVal Data As String) Handles Poc.SendMsgTop

        Try

            Dim Matched As Boolean
            Dim Sub1 As String = Trim(MimeControl.Subject(Data))
            Dim Fm1 As String = Trim(MimeControl.FromName(Data))
            Dim Fa1 As String = Trim(MimeControl.FromAdd(Data))
            Dim Dt1 As String = Trim(MimeControl.GetDate(Data))
            Dim Md1 As String = Trim(MimeControl.MsgID(Data))

            Dim Row As String()

            Select Case Poc.Mde

                ' All five header fields must equal one checked row. A match answers PStop 9;
                ' anything else answers 1, marks the row red and counts a failure.
                Case 11

                    For I As Integer = 0 To Poc.DelIndex.Count - 1

                        Row = Poc.DelIndex(I).ToString.Split(vbTab)

                        If Sub1 = Row(1) AndAlso Fm1 = Row(2) AndAlso _
                            Fa1 = Row(3) AndAlso Dt1 = Row(4) AndAlso Md1 = Row(5) Then
                            Matched = True
                            Exit For
                        End If
                        Matched = False
                    Next

                    If Matched = True Then
                        Poc.PStop = 9
                    Else
                        Poc.PStop = 1
                        Invoke(New MdReset(AddressOf DelErr))
                        ErCnt += 1
                    End If

                Case Else

                    ' Every header goes into MailList, but only rows that pass FilBool are shown.
                    ' A later filter change can therefore bring hidden rows back through ReFil.
                    Dim ADN As String = Poc.MailIndex.ToString & vbTab & Sub1 & vbTab & Fm1 & vbTab & Fa1 & vbTab & Dt1 & vbTab & Md1
                    MailList.Add(ADN)

                    If FilBool(ADN) = True Then
                        Invoke(New ChangeText(AddressOf ListAdd), Data)
                    End If

                    Poc.PStop = 1

            End Select


        Catch exception As Exception
            ' Any exception still answers PStop 1; in delete mode no failure is counted for it.
            Poc.PStop = 1
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when any element equals DataA after both are trimmed. An empty array or no
    ''' match falls through to the default False.
    ''' </summary>
    Private Function Hikaku(ByVal DataA As String, ByVal DataB As String()) As Boolean

        For I As Integer = 0 To DataB.Length - 1

            If Trim(DataB(I)) = Trim(DataA) Then
                Return True
            End If


        Next

    End Function

    ''' <summary>
    ''' Parses the raw header again on the UI thread and inserts the row at index 0, so each newly
    ''' reported message appears above earlier ones; the row number is Poc.MailIndex at the time
    ''' this runs.
    ''' </summary>
    Private Sub ListAdd(ByVal Data As String)

        Dim S1 As String = Trim(MimeControl.Subject(Data))
        Dim F1 As String = Trim(MimeControl.FromName(Data))
        Dim A1 As String = Trim(MimeControl.FromAdd(Data))
        Dim D1 As String = Trim(MimeControl.GetDate(Data))
        Dim M1 As String = Trim(MimeControl.MsgID(Data))

        With ListView1

            .SelectedItems.Clear()

            With .Items.Insert(0, Poc.MailIndex.ToString)

                With .SubItems

                    .Add(S1)
                    .Add(F1)
                    .Add(A1)
                    .Add(D1)
                    .Add(M1)

                End With

            End With

        End With

        ResizeColumns()

    End Sub

    Private Sub ChangeStatus(ByVal Data As String)
        ToolStripStatusLabel1.Text = Data
    End Sub

    ''' <summary>
    ''' Does nothing while a session is running.
    ''' </summary>
    Private Sub 設定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Poc.PopStart = True Then Exit Sub
        Dim Fs As New FrSetting
        Fs.ShowDialog()

    End Sub

    ''' <summary>
    ''' Idle state: StartMail, Button1_Click and FormClosing all test for this start caption.
    ''' </summary>
    Private Sub M_Rst()
        Button1.Text = "メールリスト取得"
        Button1.Enabled = True
        Button2.Enabled = True
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Running state: the click and close handlers treat the "中断" caption as a stop request.
    ''' </summary>
    Private Sub M_Set()
        Button1.Text = "中断"
        Button2.Enabled = True
    End Sub

    ''' <summary>
    ''' The window cannot close during a session. The first close request asks Poc to stop and
    ''' switches to the stopping caption; later requests are cancelled until M_Rst restores the idle
    ''' caption.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Select Case Button1.Text

            Case "中断"
                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"
                e.Cancel = True

            Case "中断処置中"
                e.Cancel = True

        End Select

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' LoadData runs before Version and Setting(0) are read below.
        Call LoadData()

        Text = Version
        NewView()

        MinimumSize = New Size(500, 300)

        M_Rst()

        Dim SA As String() = Setting(0).Split(vbTab)

        If SA(0) = "" Then
            ToolStripStatusLabel2.Text = "アカウント未設定"
        Else
            ToolStripStatusLabel2.Text = "アカウント名:" & SA(0)
        End If

        '日付比較初期化
        DateStart = Now
        ' The date range starts and ends at the load time.
        DateEnd = DateStart
        '日付比較初期化おわり

        'MailList初期化
        MailList = New ArrayList
        'MailList初期化おわり

    End Sub

    ''' <summary>
    ''' Clear removes columns as well as rows, so all six columns are added again. DelView, DelErr
    ''' and the checked-row collectors all depend on this column count.
    ''' </summary>
    Private Sub NewView()

        With ListView1

            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .CheckBoxes = True

            With .Columns

                .Add("Mail No.")
                .Add("題名")
                .Add("送信者名")
                .Add("メールアドレス")
                .Add("送信日時")
                .Add("メールＩＤ")

            End With

        End With

    End Sub

    ''' <summary>
    ''' The caption picks the action: running asks for a stop, stopping does nothing, and idle
    ''' clears the list and starts mode 0.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Select Case Button1.Text

            Case "中断"

                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"

            Case "中断処置中"

            Case Else

                MailList = New ArrayList
                NewView()
                Poc.Mde = 0
                Call StartMail()

        End Select

    End Sub

    ''' <summary>
    ''' Starts only from the idle caption. M_Set changes the caption before ReStart, so a click
    ''' during startup already counts as a stop request; any other caption turns this call into a
    ''' stop request.
    ''' </summary>
    Private Sub StartMail()

        Select Case Button1.Text

            Case "メールリスト取得"

                M_Set()
                Poc.PopStart = True
                ReStart()

            Case Else

                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"


        End Select


    End Sub

    ''' <summary>
    ''' Places controls at fixed offsets from the window size. The 500x300 MinimumSize set in Load
    ''' keeps every computed size and position positive.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        ListView1.Width = Width - 30
        ListView1.Height = Height - 160

        Label1.Top = Height - 135
        Label1.Width = Width - 116
        Label2.Top = Label1.Top + 4


        Button1.Top = Height - 100
        Button1.Left = Width - 460
        Button2.Top = Height - 100
        Button2.Left = Width - 120

        Button3.Top = Height - 100
        Button3.Left = Width - 280

    End Sub

    ''' <summary>
    ''' Hides the main window while the settings dialog is open, then re-reads the account name and
    ''' clears the list view.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Fr As New FrSetting
        Visible = False
        ShowInTaskbar = False
        Fr.ShowDialog()
        Visible = True
        ShowInTaskbar = True

        Dim SA As String() = Setting(0).Split(vbTab)

        If SA(0) = "" Then
            ToolStripStatusLabel2.Text = "アカウント未設定"
        Else
            ToolStripStatusLabel2.Text = "アカウント名:" & SA(0)
        End If

        NewView()

    End Sub

    ''' <summary>
    ''' Asks for a folder when Label1 does not hold an existing one, collects the checked rows into
    ''' Poc.ReadIndex and starts mode 1.
    ''' </summary>
    Private Sub 受信して保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 受信して保存ToolStripMenuItem.Click, Button3.Click

        If Directory.Exists(Label1.Text) = False Then
            Dim Fb = FolderBrowserDialog1
            If Directory.Exists(Label1.Text) = True Then
                Fb.SelectedPath = Label1.Text
            End If
            If Fb.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                Label1.Text = Fb.SelectedPath
            End If
        End If

        If Directory.Exists(Label1.Text) = False Then
            MsgBox("このフォルダは存在しません", MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        End If

        With ListView1

            Poc.ReadIndex = New ArrayList

            For I As Integer = 0 To .Items.Count - 1

                With .Items.Item(I)

                    If .Checked = True Then

                        ' Each entry is the row text plus every column joined by tabs, matching
                        ' the Row(0) to Row(5) layout that Poc_SendMsg compares against.
                        Dim Dta As String = .Text

                        For KI As Integer = 1 To ListView1.Columns.Count - 1
                            Dta &= vbTab & .SubItems.Item(KI).Text
                        Next

                        Poc.ReadIndex.Add(Dta)

                    End If

                End With

            Next

        End With

        SvCnt = 0
        ErCnt = 0
        Poc.Mde = 1
        StartMail()

    End Sub

    ''' <summary>
    ''' Width -2 is ListView's auto-size value based on the header; on the last column it fills the
    ''' remaining width.
    ''' </summary>
    Private Sub ResizeColumns()
        With ListView1

            For i As Integer = 0 To .Columns.Count - 1
                .Columns.Item(i).Width = -2
            Next

        End With

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

        With FolderBrowserDialog1
            If Directory.Exists(Label1.Text) = True Then
                .SelectedPath = Label1.Text
            End If
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Label1.Text = .SelectedPath
            End If
        End With

    End Sub

    ''' <summary>
    ''' Takes the first dropped path as it is; the save commands check Directory.Exists before using
    ''' it.
    ''' </summary>
    Private Sub Label1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Label1.DragDrop
        Label1.Text = e.Data.GetData(DataFormats.FileDrop)(0)
    End Sub

    Private Sub Label1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Label1.DragEnter
        ' Only file drops get the Copy effect; any other data keeps the default effect, so no drop
        ' takes place.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Removes every character in Path.GetInvalidFileNameChars. A subject made only of such
    ''' characters, or an empty one, yields "" and so the name ".eml".
    ''' </summary>
    Private Function SafeFileName(ByVal Dta As String) As String

        SafeFileName = Dta

        Dim Mdc As Char() = Path.GetInvalidFileNameChars

        For I As Integer = 0 To Mdc.Length - 1
            SafeFileName = Replace(SafeFileName, Mdc(I).ToString, "")
        Next
    End Function

    ''' <summary>
    ''' After confirmation, collects the checked rows into Poc.DelIndex in the same tab layout and
    ''' starts mode 11; Poc_SendMsgTop checks each header against these rows before answering.
    ''' </summary>
    Private Sub サーバーから削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles サーバーから削除ToolStripMenuItem.Click
        If MsgBox("メッセージを削除しようとしています。" & vbLf & "削除すれば元に戻せませんがよろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "削除の確認") <> MsgBoxResult.Yes Then Exit Sub

        With ListView1

            Poc.DelIndex = New ArrayList

            For I As Integer = 0 To .Items.Count - 1

                With .Items.Item(I)

                    If .Checked = True Then

                        Dim Dta As String = .Text

                        For KI As Integer = 1 To ListView1.Columns.Count - 1
                            Dta &= vbTab & .SubItems.Item(KI).Text
                        Next

                        Poc.DelIndex.Add(Dta)

                    End If

                End With

            Next

        End With

        SvCnt = 0
        ErCnt = 0
        Poc.Mde = 11
        StartMail()

    End Sub

    ''' <summary>
    ''' Marks the row numbered MI as deleted, then lowers every higher number by one. For example,
    ''' with rows 3, 4 and 5 and MI 4, row 4 turns grey with "--" and row 5 becomes 4. Val("--") is
    ''' 0, so a greyed row matches only an index of 0.
    ''' </summary>
    Private Sub DelView()

        Dim MI As Integer = Poc.MailIndex

        With ListView1

            For I As Integer = 0 To .Items.Count - 1
                With .Items.Item(I)
                    If Val(.Text) = MI Then
                        .SubItems.Item(ListView1.Columns.Count - 1).Text = "削除しました。"
                        .ForeColor = Color.Gray
                        .Text = "--"
                    End If
                End With
            Next

            For i As Integer = 0 To .Items.Count - 1
                With .Items.Item(i)
                    If Val(.Text) > MI Then
                        .Text = Val(.Text) - 1
                    End If
                End With
            Next

        End With

    End Sub

    ''' <summary>
    ''' Marks the row whose number equals Poc.MailIndex red and replaces its ID column with the
    ''' failure text; no row numbers change.
    ''' </summary>
    Private Sub DelErr()

        With ListView1

            For I As Integer = 0 To .Items.Count - 1
                With .Items.Item(I)
                    If Val(.Text) = Poc.MailIndex Then
                        .SubItems.Item(ListView1.Columns.Count - 1).Text = "削除に失敗しました。"
                        .ForeColor = Color.Red
                    End If
                End With
            Next

        End With

    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Assigning a new comparer makes the ListView sort again by the clicked column.
        Me.ListView1.ListViewItemSorter = New ListViewItemComparer(e.Column)
    End Sub

    ''' <summary>
    ''' Same caption logic as Button1_Click, starting mode 0.
    ''' </summary>
    Private Sub 新しい方からToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新しい方からToolStripMenuItem.Click

        Select Case Button1.Text

            Case "中断"

                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"

            Case "中断処置中"

            Case Else

                MailList = New ArrayList
                NewView()
                Poc.Mde = 0
                Call StartMail()

        End Select

    End Sub

    ''' <summary>
    ''' Same caption logic, starting mode 9.
    ''' </summary>
    Private Sub 古い方からToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 古い方からToolStripMenuItem.Click
        Select Case Button1.Text

            Case "中断"

                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"

            Case "中断処置中"

            Case Else

                MailList = New ArrayList
                NewView()
                Poc.Mde = 9
                Call StartMail()

        End Select
    End Sub

    ''' <summary>
    ''' Count-only mode 50 clears the view but leaves MailList as it was.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Select Case Button1.Text

            Case "中断"

                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"

            Case "中断処置中"

            Case Else

                NewView()
                Poc.Mde = 50
                Call StartMail()

        End Select
    End Sub

    ''' <summary>
    ''' Both prompts appear even while a session is running; Val gives 0 for non-numeric input. Ia
    ''' and Ib are set before mode 3 starts.
    ''' </summary>
    Private Sub 範囲を指定して読込ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 範囲を指定して読込ToolStripMenuItem.Click

        Poc.Ia = Val(InputBox("メール受信を開始するインデックスを入力してください", "範囲指定読込", "1"))
        Poc.Ib = Val(InputBox("メール受信を終了するインデックスを入力してください", "範囲指定読込", "1"))

        Select Case Button1.Text

            Case "中断"

                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"

            Case "中断処置中"

            Case Else

                MailList = New ArrayList
                NewView()
                Poc.Mde = 3
                Call StartMail()

        End Select

    End Sub

    ''' <summary>
    ''' Ia receives the sampling interval, default 10. A save folder must exist before mode 2
    ''' starts, because Poc_SendMsg writes each delivered message there.
    ''' </summary>
    Private Sub サンプリング読込ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles サンプリング読込ToolStripMenuItem.Click

        Poc.Ia = Val(InputBox("何件おきにサンプリングするのか入力してください", "サンプリング読込", "10"))

        Select Case Button1.Text

            Case "中断"

                Poc.PopStart = False
                Button1.Enabled = False
                Button1.Text = "中断処置中"

            Case "中断処置中"

            Case Else

                If Directory.Exists(Label1.Text) = False Then Label1_Click(sender, e)
                If Directory.Exists(Label1.Text) = False Then Exit Sub
                MailList = New ArrayList
                NewView()
                SvCnt = 0 : ErCnt = 0
                Poc.Mde = 2
                Call StartMail()

        End Select
    End Sub

    ''' <summary>
    ''' After the filter dialog closes, the view is rebuilt from MailList.
    ''' </summary>
    Private Sub フィルタリングToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles フィルタリングToolStripMenuItem.Click
        Dim FL As New FilterForm
        FL.ShowDialog()
        Call ReFil()
    End Sub

    ''' <summary>
    ''' A row passes unless an enabled filter rejects it. The address filter compares trimmed field
    ''' 3 with FilterAddress, and the date filter passes field 4 to IsDateInRange; with both
    ''' enabled, both must pass.
    ''' </summary>
    Private Function FilBool(ByVal DataA As String) As Boolean

        Dim AH As String() = DataA.Split(vbTab)

        If AddressFilterEnabled = True Then
            If Trim(FilterAddress) <> Trim(AH(3)) Then Return False
        End If

        If DateFilterEnabled = True Then
            If IsDateInRange(AH(4)) = False Then Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the view from each MailList entry that passes FilBool. Field 0 goes in the first
    ''' column and every further field becomes a sub-item, so "4&lt;tab&gt;Hi&lt;tab&gt;…" fills six
    ''' columns.
    ''' </summary>
    Private Sub ReFil()

        NewView()

        With ListView1

            For i As Integer = 0 To MailList.Count - 1

                If FilBool(MailList.Item(i).ToString) = True Then

                    Dim AH As String() = MailList.Item(i).ToString.Split(vbTab)
                    With .Items.Add(AH(0))
                        For ia As Integer = 1 To AH.Length - 1
                            .SubItems.Add(AH(ia))
                        Next
                    End With

                End If

            Next

        End With

        Call ResizeColumns()

    End Sub

    ''' <summary>
    ''' Copies the address column of the first selected row; with nothing selected it does nothing.
    ''' </summary>
    Private Sub アドレスをToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles アドレスをToolStripMenuItem.Click
        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            Clipboard.SetText(.SelectedItems(0).SubItems(3).Text)
        End With
    End Sub

End Class
