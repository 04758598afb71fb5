' What 002's Form1 has of its own: its status shows in StatusBar1, and its interval rule.
Partial Public Class FormTests
    Private Const Unconnected = "no connection", Refused = "error on connecting"

    Private Function Status() As String
        Return form.StatusBar1.Text
    End Function

    <Fact>
    Public Sub IntervalOfZeroOrLessKeepsTheLast()
        form.tb_interval.Text = "40"
        form.tb_interval.Text = "0"
        Assert.Equal(40.0, form.timer_polling.Interval)
    End Sub
End Class
