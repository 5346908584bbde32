Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The POP3 worker. ReadStart runs on a background thread and raises every event there; the
''' handlers answer in PStop before the event returns.
''' </summary>
Public Class PopControl

    Public Event DeleteMsg(ByVal Data As String)
    Public Event PopEnd(ByVal Data As String)
    Public Event PopError(ByVal Data As String)
    Public Event PopMsg(ByVal Data As String)
    Public Event SendMsg(ByVal Data As String)
    Public Event SendMsgCnt(ByVal Data As String)
    Public Event SendMsgTop(ByVal Data As String)

    ''' <summary>True while a run goes on. The form sets it to False to stop at the next message.</summary>
    Public PopStart As Boolean
    Public PopServer As String
    Public UserName As String
    Public Password As String

    ''' <summary>
    ''' 0 newest first, 9 oldest first, 3 Ia to Ib, 50 count only: TOP n 0 and SendMsgTop.
    ''' 2 every Ia-th message and 1 the ReadIndex rows: RETR n and SendMsg.
    ''' 11 the DelIndex rows: TOP n 0 and SendMsgTop, then DELE n when PStop is 9.
    ''' </summary>
    Public Mde As Integer

    ''' <summary>The handler's answer: 1 stop, 2 go on (SendMsgCnt), 9 delete (SendMsgTop in Mde 11).</summary>
    Public PStop As Integer
    Public ReadIndex As ArrayList
    Public DelIndex As ArrayList
    Public MailIndex As Integer
    Public Ia As Integer
    Public Ib As Integer

    Private Rdr As StreamReader
    Private Wtr As StreamWriter

    Public Sub ReadStart()

        Dim Tcp As TcpClient

        Try
            Tcp = New TcpClient(PopServer, 110)
        Catch ex As Exception
            PopStart = False
            RaiseEvent PopError("サーバーに接続できません")
            Exit Sub
        End Try

        Try

            Rdr = New StreamReader(Tcp.GetStream, DefaultEncoding)
            Wtr = New StreamWriter(Tcp.GetStream, AsciiEncoding)
            Wtr.NewLine = vbCrLf
            Wtr.AutoFlush = True

            Answer(ReadLn)
            RaiseEvent PopMsg("ログイン中")
            Command("USER " & UserName)
            Command("PASS " & Password)

            ' +OK count size
            Dim Cnt As Integer = Val(Command("STAT").Split(" ")(1))
            PStop = 0
            RaiseEvent SendMsgCnt(Cnt.ToString)

            If PStop <> 1 Then

                For Each N As Integer In Numbers(Cnt)

                    If PopStart = False Then Exit For

                    MailIndex = N
                    RaiseEvent PopMsg(N.ToString & "番目のメッセージを受信中")
                    PStop = 0

                    Select Case Mde
                        Case 1, 2
                            Command("RETR " & N)
                            RaiseEvent SendMsg(ReadLines())
                        Case Else
                            Command("TOP " & N & " 0")
                            RaiseEvent SendMsgTop(ReadLines())
                            If PStop = 9 Then
                                Command("DELE " & N)
                                RaiseEvent DeleteMsg(N.ToString)
                            End If
                    End Select

                Next

            End If

            ' Deletions stand only once the server has QUIT.
            Command("QUIT")
            Tcp.Close()
            PopStart = False
            RaiseEvent PopEnd(Cnt.ToString)

        Catch ex As Exception
            Tcp.Close()
            PopStart = False
            RaiseEvent PopError(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The message numbers of this run in order. Deletion goes from the highest number down, so
    ''' that the rows the form renumbers after each deletion are those already done.
    ''' </summary>
    Private Function Numbers(ByVal Cnt As Integer) As List(Of Integer)

        Dim Ns As New List(Of Integer)

        Select Case Mde
            Case 0
                For N As Integer = Cnt To 1 Step -1 : Ns.Add(N) : Next
            Case 9
                For N As Integer = 1 To Cnt : Ns.Add(N) : Next
            Case 3
                For N As Integer = Math.Max(Ia, 1) To Math.Min(Ib, Cnt) : Ns.Add(N) : Next
            Case 2
                ' An interval under 1 reads nothing.
                If Ia >= 1 Then
                    For N As Integer = 1 To Cnt Step Ia : Ns.Add(N) : Next
                End If
            Case 1, 11
                For Each Row As Object In IIf(Mde = 1, ReadIndex, DelIndex)
                    Ns.Add(Val(Row.ToString.Split(vbTab)(0)))
                Next
                If Mde = 11 Then Ns.Sort() : Ns.Reverse()
        End Select

        Return Ns

    End Function

    ''' <summary>Sends one command and returns the +OK line; -ERR ends the run with the server's text.</summary>
    Private Function Command(ByVal Cmd As String) As String
        Wtr.WriteLine(Cmd)
        Return Answer(ReadLn)
    End Function

    Private Function Answer(ByVal Res As String) As String
        If Not Res.StartsWith("+OK") Then Throw New IOException(Res)
        Return Res
    End Function

    ''' <summary>One line from the server; a closed connection ends the run.</summary>
    Private Function ReadLn() As String
        ReadLn = Rdr.ReadLine
        If ReadLn Is Nothing Then Throw New IOException("サーバーとの接続が切れました")
    End Function

    ''' <summary>A multi-line answer up to the line ".", with dot-stuffed lines restored.</summary>
    Private Function ReadLines() As String
        Dim Sb As New StringBuilder
        Dim Ln As String = ReadLn()
        Do Until Ln = "."
            If Ln.StartsWith("..") Then Ln = Ln.Substring(1)
            Sb.Append(Ln).Append(vbCrLf)
            Ln = ReadLn()
        Loop
        Return Sb.ToString
    End Function

End Class
