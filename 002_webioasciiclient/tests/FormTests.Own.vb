' What 002's Form1 has of its own: its status shows in StatusBar1.
Partial Public Class FormTests
    Private Const Unconnected = "no connection", Refused = "error on connecting"

    Private Function Status() As String
        Return form.StatusBar1.Text
    End Function
End Class
