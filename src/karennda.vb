''' <summary>
''' Lets the user pick a day: DatePicked is cleared on each load and set only when Button1 stores
''' PickedDate from the calendar.
''' </summary>
Public Class karennda

    Private Sub karennda_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DatePicked = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PickedDate = MonthCalendar1.SelectionStart
        DatePicked = True
        Me.Close()
    End Sub
End Class
