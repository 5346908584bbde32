Imports System.IO

Module SubRu
    Public Const Version As String = "メール指定受信 2.0.0"
    ''' <summary>
    ''' Settings live under the user's roaming application data folder; SaveData creates the folder
    ''' when it is missing.
    ''' </summary>
    Public SettingsFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Bx2")
    Public FileN As String = Path.Combine(SettingsFolder, "Set.dat")
    Public DefaultEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("SHIFT-JIS")
    Private Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("ISO-2022-JP")
    Public AsciiEncoding As System.Text.Encoding = System.Text.Encoding.ASCII
    Public Setting() As String
    Public Password As String
    Public MailList As ArrayList
    Public AddressFilterEnabled As Boolean
    Public FilterAddress As String
    Public DateFilterEnabled As Boolean
    Public DateStart As Date
    Public DateEnd As Date
    Public PickedDate As Date
    Public DatePicked As Boolean

    Public Sub SaveData()
        Try
            Dim i As Integer
            ' Same fixed seed as LoadData, so both produce the same byte sequence, and XOR with
            ' that sequence twice restores the original bytes.
            Dim RNG As New Random(1416)
            If Not System.IO.Directory.Exists(SettingsFolder) Then
                System.IO.Directory.CreateDirectory(SettingsFolder)
            End If
            Using FST As New FileStream(FileN, FileMode.Create, FileAccess.Write)
                Dim BDX As String = Join(Setting, vbCr), BTM() As Byte = Enc.GetBytes(BDX)
                ' An upper bound of BTM.Length makes BRT one byte longer than needed; the last
                ' byte is unused.
                Dim BRT As Byte() = New Byte(BTM.Length) {}
                RNG.NextBytes(BRT)
                For i = 0 To BTM.Length - 1
                    BTM(i) = BTM(i) Xor BRT(i)
                Next
                FST.Write(BTM, 0, BTM.Length)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "エラー")
        Finally
        End Try
    End Sub

    Public Sub LoadData()
        Try
            Dim i As Integer
            Dim RNG As New Random(1416)
            If Not System.IO.File.Exists(FileN) Then
                ReDim Setting(0)
                ' A missing file or any failure yields one record of four tabs, which splits on
                ' vbTab into five empty fields.
                Setting(0) = vbTab & vbTab & vbTab & vbTab : Exit Sub
            End If
            Dim FST As New FileStream(FileN, FileMode.Open, FileAccess.Read)
            ' An empty file gives a zero-length array, so Setting ends up as one empty string
            ' rather than the tab default.
            Dim BTA(FST.Length - 1) As Byte
            FST.Read(BTA, 0, BTA.Length) : FST.Close()
            Dim BTB(BTA.Length) As Byte : RNG.NextBytes(BTB)
            For i = 0 To BTA.Length - 1
                BTA(i) = BTA(i) Xor BTB(i)
            Next
            Dim DFG As New String(Enc.GetChars(BTA))
            Setting = DFG.Split(vbCr)
        Catch ex As Exception
            ReDim Setting(0)
            Setting(0) = vbTab & vbTab & vbTab & vbTab
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites DaName in place to a path that does not exist yet; if the given path is already
    ''' free it is left unchanged and True is returned.
    ''' </summary>
    Public Function MakeUniqueFileName(ByRef DaName As String) As Boolean
        Try
            Dim NAMB(), NAMS, NAMA, NAMT As String, i As Integer
            NAMA = Path.GetDirectoryName(DaName)
            NAMS = Path.GetFileNameWithoutExtension(DaName)
            NAMT = Path.GetExtension(DaName)
            NAMB = NAMS.Split("(")
            i = 1
            If NAMB.Length <> 1 Then
                ' Drops the text after the last "(" so counters do not stack: for mail(2).eml the
                ' base becomes mail, then mail(1).eml, mail(2).eml and so on are tried.
                ReDim Preserve NAMB(NAMB.Length - 2) : NAMS = Join(NAMB, "(")
            End If
loopp:
            If File.Exists(DaName) = True Then
                DaName = Path.Combine(NAMA, NAMS & "(" & i.ToString & ")" & NAMT)
                ' Gives up with False once the counter reaches 9999, leaving DaName at the last
                ' candidate.
                i = i + 1 : If i = 9999 Then Return False
                GoTo loopp
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function FormatDateLabel(ByVal Datas As String) As String
        ' Keeps only the text before the first space, so any time is dropped; ':' is also accepted
        ' as a separator, and anything not splitting into exactly three parts is returned
        ' unchanged.
        Dim DZXS() As String = Datas.Split(" "), DXCS() As String
        DZXS(0) = Replace(DZXS(0), ":", "/") : DXCS = DZXS(0).Split("/")
        If DXCS.Length = 3 Then Else Return Datas
        FormatDateLabel = DXCS(0) & "年 " & DXCS(1) & "月 " & DXCS(2) & "日 "
    End Function
    Public Function ParseJapaneseDate(ByVal TimeX As String) As DateTime
        Dim CXZ() As String
        Try
            Dim Gssn As String = TimeX
            ' Reverses FormatDateLabel, which ends in "日 "; if CDate fails, the raw text is tried
            ' with CDate, which can still throw to the caller.
            Gssn = Replace(Gssn, "年 ", "/")
            Gssn = Replace(Gssn, "月 ", "/")
            Gssn = Replace(Gssn, "日 ", "")
            CXZ = Gssn.Split(" ")
            Return CDate(CXZ(0))
        Catch ex As Exception
            Return CDate(TimeX)
        End Try
    End Function
    Public Function IsDateInRange(ByVal DateA As Date) As Boolean
        Try
            ' The escaped slash stays literal whatever the culture, so splitting on / gives year,
            ' month and day.
            Dim DateParts() As String = DateA.ToString("yyyy\/MM\/dd").Split(" ")
            Dim StartParts() As String = DateStart.ToString("yyyy\/MM\/dd").Split(" ")
            Dim EndParts() As String = DateEnd.ToString("yyyy\/MM\/dd").Split(" ")
            DateParts = DateParts(0).Split("/") : StartParts = StartParts(0).Split("/") : EndParts = EndParts(0).Split("/")
            ' Each part is left-padded and prefixed with 1 to make a comparable number: year 0987,
            ' month 6, day 5 gives 109870605. Times play no part, so both bounds are inclusive by
            ' day.
            Dim DateNum As Long = Val("1" & Mid("0000" & DateParts(0), Len(DateParts(0)) + 1, 4) & Mid("00" & DateParts(1), Len(DateParts(1)) + 1, 2) & Mid("00" & DateParts(2), Len(DateParts(2)) + 1, 2))
            Dim StartNum As Long = Val("1" & Mid("0000" & StartParts(0), Len(StartParts(0)) + 1, 4) & Mid("00" & StartParts(1), Len(StartParts(1)) + 1, 2) & Mid("00" & StartParts(2), Len(StartParts(2)) + 1, 2))
            Dim EndNum As Long = Val("1" & Mid("0000" & EndParts(0), Len(EndParts(0)) + 1, 4) & Mid("00" & EndParts(1), Len(EndParts(1)) + 1, 2) & Mid("00" & EndParts(2), Len(EndParts(2)) + 1, 2))
            If DateNum < StartNum Then Return False
            If DateNum > EndNum Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sorts ListView items by the text of one column with String.Compare, so numbers sort as text
    ''' and "10" comes before "9"; a column index past an item's subitems throws.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Private _column As Integer
        Public Sub New(ByVal col As Integer)
            _column = col
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim lvia As ListViewItem = CType(x, ListViewItem)
            Dim lvib As ListViewItem = CType(y, ListViewItem)
            Return String.Compare(lvia.SubItems(_column).Text, lvib.SubItems(_column).Text)
        End Function
    End Class
End Module
