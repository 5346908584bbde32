''' <summary>
''' Button1 copies the typed text into Password, then closes.
''' </summary>
Public Class passinput

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Password = TextBox1.Text
        Me.Close()
    End Sub
End Class
