Option Strict On

Public Class FilterForm

    ''' <summary>
    ''' Shows the calendar dialog preset to DateStart; after the modal dialog returns, the label
    ''' changes only when DatePicked is True, so the label text, not DateStart, holds the choice
    ''' until Button1 is pressed.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Dim Karedx As New karennda
        Karedx.MonthCalendar1.SetDate(DateStart)
        Karedx.Text = "読込開始年月日の設定"
        Karedx.ShowDialog()
        If DatePicked Then Label1.Text = FormatDateLabel(CStr(PickedDate))
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        Dim Karedx As New karennda
        Karedx.MonthCalendar1.SetDate(DateEnd)
        Karedx.Text = "読込終了年月日の設定"
        Karedx.ShowDialog()
        If DatePicked Then Label2.Text = FormatDateLabel(CStr(PickedDate))
    End Sub

    ''' <summary>
    ''' Copies the module-level filter state into the controls; dates go through FormatDateLabel so
    ''' that Button1_Click can parse the label text back.
    ''' </summary>
    Private Sub FilterForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = FormatDateLabel(CStr(DateStart))
        Label2.Text = FormatDateLabel(CStr(DateEnd))
        CheckBox1.Checked = AddressFilterEnabled
        CheckBox2.Checked = DateFilterEnabled
        TextBox1.Text = FilterAddress
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        AddressFilterEnabled = CheckBox1.Checked
        DateFilterEnabled = CheckBox2.Checked
        FilterAddress = TextBox1.Text
        ' Start is pinned to midnight and end to 23:59:59 so the stored range spans whole days.
        DateStart = CDate(CStr(ParseJapaneseDate(Label1.Text)) & " 0:0:0")
        DateEnd = CDate(CStr(ParseJapaneseDate(Label2.Text)) & " 23:59:59")
        Me.Close()
    End Sub
End Class
