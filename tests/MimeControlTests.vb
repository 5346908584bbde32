''' <summary>The header rules that listing, saving, deleting and filtering rest on.</summary>
Public Class MimeControlTests

    ''' <summary>
    ''' Joins the lines with CRLF and adds a trailing CRLF, so the last header line ends the way it
    ''' would in a real message.
    ''' </summary>
    Private Shared Function Head(ByVal ParamArray Lines As String()) As String
        Return String.Join(vbCrLf, Lines) & vbCrLf
    End Function

    <Fact>
    Public Sub EncodedWordsAreDecodedAcrossCharsetsAndFoldedLines()
        ' 日本語 in ISO-2022-JP (B), then テスト in UTF-8 (Q) split inside a character over a fold.
        Assert.Equal("Re: 日本語の件", MimeControl.Subject(Head("Subject: Re: =?ISO-2022-JP?B?GyRCRnxLXDhsGyhC?=の件")))
        ' The second argument starts with a space, making it a folded continuation. The expected
        ' text shows that bytes split across two encoded words are rejoined and the whitespace
        ' between adjacent encoded words is dropped. An underscore in plain text stays literal.
        Assert.Equal("テスト a_b", MimeControl.Subject(Head("subject: =?utf-8?Q?=E3=83=86=E3=82=B9=E3=83?=", " =?UTF-8?q?=88?= a_b")))
    End Sub

    <Fact>
    Public Sub FromGivesNameAndAddressInEachForm()
        ' The encoded word sits inside double quotes, yet the name is still expected decoded and
        ' without the quotes.
        Dim Quoted As String = Head("From: ""=?UTF-8?B?5bGx55Sw?="" <yamada@example.com>")
        Assert.Equal("山田", MimeControl.FromName(Quoted))
        Assert.Equal("yamada@example.com", MimeControl.FromAdd(Quoted))
        Assert.Equal("Taro Yamada", MimeControl.FromName(Head("From: Taro Yamada <t@example.com>")))
        ' A bare address has no display name, so the name comes back empty.
        Assert.Equal("", MimeControl.FromName(Head("From: bare@example.com")))
        Assert.Equal("bare@example.com", MimeControl.FromAdd(Head("From: bare@example.com")))
    End Sub

    <Fact>
    Public Sub OnlyTheHeaderBlockCounts()
        ' The empty element becomes a blank line, which ends the header block, so the Subject and
        ' From lines after it are body text.
        Dim Msg As String = Head("Message-ID: <a@b>", "", "Subject: in the body", "From: body@example.com")
        Assert.Equal("", MimeControl.Subject(Msg))
        Assert.Equal("", MimeControl.FromAdd(Msg))
        Assert.Equal("<a@b>", MimeControl.MsgID(Msg))
    End Sub

    <Fact>
    Public Sub DateIsLocalTimeThatCDateReads()
        Dim Txt As String = MimeControl.GetDate(Head("Date: Thu, 10 Dec 2026 23:30:00 -0100 (XYZ)"))
        ' An offset of -0100 is one hour behind UTC, so 23:30 on 10 Dec becomes 00:30 UTC on 11
        ' Dec. The parenthesised zone comment must not affect the result.
        Assert.Equal(New DateTime(2026, 12, 11, 0, 30, 0, DateTimeKind.Utc).ToLocalTime, CDate(Txt))
        ' Leaving out the weekday and seconds must still produce identical text.
        Assert.Equal(Txt, MimeControl.GetDate(Head("Date: 10 Dec 2026 23:30 -0100")))
    End Sub

End Class
