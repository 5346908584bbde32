Public Class FrSetting

    ' Setting(0) is tab-separated: account name, server, user, password, and "1" when the stored
    ' password is used.
    Private Sub FrSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SA As String() = Setting(0).Split(vbTab)
        TextBox1.Text = SA(0)
        TextBox2.Text = SA(1)
        TextBox3.Text = SA(2)
        TextBox4.Text = SA(3)
        CheckBox1.Checked = (SA(4) = "1")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Setting(0) = Join(New String() {TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, IIf(CheckBox1.Checked, "1", "")}, vbTab)
        SaveData()
        Me.Close()
    End Sub
End Class
