' What 001's Form1 has of its own: its status shows in ToolStripStatusLabel1.
Partial Public Class FormTests
    Private Const Unconnected = "No Connection", Refused = "No Connection"

    Private Function Status() As String
        Return form.ToolStripStatusLabel1.Text
    End Function
End Class
