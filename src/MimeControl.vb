Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization

Module MimeControl

    ' An encoded word: =?charset?B or Q?text?=
    Private ReadOnly EncWord As New Regex("=\?([^?]+)\?([BbQq])\?([^?]*)\?=")

    Public Function Subject(ByVal Data As String) As String
        Return DecodeWords(GetHeader(Data, "Subject"))
    End Function

    ''' <summary>
    ''' The display name before the address in angle brackets, decoded and without quotes. A From
    ''' that holds only an address has no name.
    ''' </summary>
    Public Function FromName(ByVal Data As String) As String
        Dim Fm As String = GetHeader(Data, "From")
        Dim I As Integer = Fm.LastIndexOf("<")
        If I < 0 Then Return ""
        Return Replace(DecodeWords(Fm.Substring(0, I)), """", "").Trim
    End Function

    Public Function FromAdd(ByVal Data As String) As String
        Dim Fm As String = GetHeader(Data, "From")
        Dim I As Integer = Fm.LastIndexOf("<")
        If I < 0 Then Return Fm.Trim
        Return Fm.Substring(I + 1).Split(">"c)(0).Trim
    End Function

    ''' <summary>
    ''' The Date header in local time as yyyy/MM/dd HH:mm:ss, which CDate reads. For example
    ''' "Thu, 10 Dec 2026 10:00:00 +0900" read on a machine at +0900 gives 2026/12/10 10:00:00. A
    ''' date that cannot be read is returned as it stands.
    ''' </summary>
    Public Function GetDate(ByVal Data As String) As String
        Dim Dt As String = GetHeader(Data, "Date")
        Try
            ' Comments such as (JST) and the day of the week are dropped.
            Dim Sp As String() = Regex.Replace(Regex.Replace(Dt, "\(.*?\)", ""), "^\s*[A-Za-z]+,", "") _
                .Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            Dim Tm As String() = Sp(3).Split(":"c)
            Dim Lt As New DateTime(CInt(Sp(2)), DateTime.ParseExact(Sp(1), "MMM", CultureInfo.InvariantCulture).Month, CInt(Sp(0)), _
                CInt(Tm(0)), CInt(Tm(1)), If(Tm.Length > 2, CInt(Tm(2)), 0), DateTimeKind.Utc)
            ' The zone is +hhmm or -hhmm; a named zone such as GMT counts as UTC.
            If Sp.Length > 4 AndAlso Regex.IsMatch(Sp(4), "^[+-]\d{4}$") Then
                Dim Mn As Integer = CInt(Sp(4).Substring(1, 2)) * 60 + CInt(Sp(4).Substring(3, 2))
                Lt = Lt.AddMinutes(IIf(Sp(4).StartsWith("-"), Mn, -Mn))
            End If
            Return Lt.ToLocalTime.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
        Catch ex As Exception
            Return Dt
        End Try
    End Function

    Public Function MsgID(ByVal Data As String) As String
        Return GetHeader(Data, "Message-ID")
    End Function

    ''' <summary>
    ''' The value of the first header with this name, from the header block only (up to the first
    ''' empty line), with folded lines joined. A missing header gives "".
    ''' </summary>
    Private Function GetHeader(ByVal Data As String, ByVal Name As String) As String
        Dim Hd As String = Nothing
        For Each Ln As String In Data.Replace(vbCrLf, vbLf).Split(vbLf)
            If Ln = "" Then Exit For
            If Ln.StartsWith(" ") OrElse Ln.StartsWith(vbTab) Then
                If Hd IsNot Nothing Then Hd &= Ln
            ElseIf Hd IsNot Nothing Then
                Exit For
            ElseIf Ln.StartsWith(Name & ":", StringComparison.OrdinalIgnoreCase) Then
                Hd = Ln.Substring(Name.Length + 1)
            End If
        Next
        If Hd Is Nothing Then Return ""
        Return Hd.Trim
    End Function

    ''' <summary>
    ''' Decodes the MIME encoded words in a header. Adjacent words are joined before decoding, so a
    ''' character split over two words, or over a folded line, comes out whole.
    ''' </summary>
    Private Function DecodeWords(ByVal Data As String) As String
        Dim Sb As New StringBuilder, Bts As New List(Of Byte), Chs As String = ""
        Dim Pos As Integer = 0
        For Each Mt As Match In EncWord.Matches(Data)
            Dim Gap As String = Data.Substring(Pos, Mt.Index - Pos)
            ' White space between two encoded words is not part of the text.
            If Gap.Trim <> "" OrElse Not Mt.Groups(1).Value.Equals(Chs, StringComparison.OrdinalIgnoreCase) Then
                Sb.Append(GetText(Chs, Bts))
                If Gap.Trim <> "" OrElse Pos = 0 Then Sb.Append(Gap)
                Chs = Mt.Groups(1).Value
            End If
            If Mt.Groups(2).Value.ToUpper = "B" Then
                Bts.AddRange(Convert.FromBase64String(Mt.Groups(3).Value))
            Else
                Dim Qt As String = Mt.Groups(3).Value.Replace("_", " ")
                Dim I As Integer = 0
                Do While I < Qt.Length
                    If Qt(I) = "="c AndAlso I + 2 < Qt.Length Then
                        Bts.Add(Convert.ToByte(Qt.Substring(I + 1, 2), 16)) : I += 3
                    Else
                        Bts.Add(AscW(Qt(I))) : I += 1
                    End If
                Loop
            End If
            Pos = Mt.Index + Mt.Length
        Next
        Sb.Append(GetText(Chs, Bts))
        Sb.Append(Data.Substring(Pos))
        Return Sb.ToString
    End Function

    Private Function GetText(ByVal Chs As String, ByVal Bts As List(Of Byte)) As String
        If Bts.Count = 0 Then Return ""
        Dim Enc As Encoding
        Try
            Enc = Encoding.GetEncoding(Chs)
        Catch ex As Exception
            Enc = DefaultEncoding
        End Try
        GetText = Enc.GetString(Bts.ToArray)
        Bts.Clear()
    End Function

End Module
