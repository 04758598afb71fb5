<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The jobs of Form1 through its own controls, against the device stand-in. 001 and 002 share
''' this file; each adds Status and its own texts in FormTests.Own.vb.
''' </summary>
Partial Public Class FormTests
    Implements IDisposable

    Private ReadOnly device As New IODevice("pw")
    Private ReadOnly port As Integer = device.Start(0)
    Private ReadOnly form As New Form1

    Public Sub New()
        ' A control changed off the form's thread then throws.
        Control.CheckForIllegalCrossThreadCalls = True
        form.Show()
        form.tb_ip.Text = "127.0.0.1"
        form.tb_port.Text = CStr(port)
        form.tb_password.Text = "pw"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form.bt_disconnect.Enabled Then form.bt_disconnect.PerformClick()
        ' A user's pause, in which the link's last callback runs before the form closes.
        WaitFor(Function() True)
        form.Close()
        device.Stop()
    End Sub

    ' Pumps the form's messages until the condition holds or five seconds have passed, then for a
    ' user's pause before the next step, in which answers and callbacks still on their way reach
    ' the form.
    Private Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim until = Now.AddSeconds(5), held = False
        Do While Now < until
            If Not held AndAlso condition() Then
                held = True
                until = Now.AddMilliseconds(250)
            End If
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    ' A mouse click on the box: the box toggles, then its MouseUp handler sends.
    Private Shared Sub ClickBox(box As CheckBox)
        box.Checked = Not box.Checked
        GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
    End Sub

    ' Sends one request to the device as a second client, and waits for its answer.
    Private Sub Request(request As String)
        Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
            client.GetStream().Write(Text.Encoding.ASCII.GetBytes(request), 0, request.Length)
            client.GetStream().Read(New Byte(63) {}, 0, 64)
        End Using
    End Sub

    Private Sub Connect()
        form.bt_connect.PerformClick()
        Assert.True(WaitFor(Function() form.bt_disconnect.Enabled))
    End Sub

    ' The counter boxes hold the text after "counterN;", so Val reads them.
    Private Function Shows(count0 As Long, count1 As Long) As Boolean
        Return WaitFor(Function() Val(form.tb_counter0.Text) = count0 And Val(form.tb_counter1.Text) = count1)
    End Function

    <Fact>
    Public Sub ConnectsAndDisconnects()
        form.tb_ip.Text = ""
        form.bt_connect.PerformClick()
        Assert.True(form.bt_connect.Enabled)
        Assert.False(form.gb_io.Enabled)
        form.tb_ip.Text = "localhost"
        Using closer As New Timer With {.Interval = 500, .Enabled = True}
            ' 002 tells why in a message box, which this closes.
            AddHandler closer.Tick, Sub() If Application.OpenForms.Count > 1 Then Application.OpenForms(1).Close()
            form.bt_connect.PerformClick()
        End Using
        Assert.True(form.bt_connect.Enabled)
        Assert.Equal(Unconnected, Status())

        form.tb_ip.Text = "127.0.0.1"
        Connect()
        Assert.True(form.gb_io.Enabled)
        Assert.Equal("Connected to 127.0.0.1 : " & port, Status())
        form.bt_disconnect.PerformClick()
        Assert.True(WaitFor(Function() form.bt_connect.Enabled And Not form.gb_io.Enabled))
        Assert.Equal(Unconnected, Status())

        Connect()
        device.DropClients()
        Assert.True(WaitFor(Function() form.bt_connect.Enabled And Not form.gb_io.Enabled))
        Assert.Equal(Unconnected, Status())
    End Sub

    <Fact>
    Public Sub ConnectWhereNothingListensEndsUnconnected()
        device.Stop()
        form.bt_connect.PerformClick()
        Assert.True(WaitFor(Function() form.bt_connect.Enabled And Status() = Refused))
        Assert.False(form.gb_io.Enabled)
    End Sub

    <Fact>
    Public Sub SwitchesOutputs()
        Connect()
        ClickBox(form.cb_output0)
        Assert.True(WaitFor(Function() device.Outputs = 1))
        ClickBox(form.cb_Output1)
        Assert.True(WaitFor(Function() device.Outputs = 3))
        ClickBox(form.cb_output0)
        Assert.True(WaitFor(Function() device.Outputs = 2))
        Assert.False(form.cb_output0.Checked)
        Assert.True(form.cb_Output1.Checked)
    End Sub

    <Fact>
    Public Sub ReadsOutputs()
        Connect()
        Request("GET /outputaccess1?PW=pw&State=ON&")
        form.bt_outputs_read.PerformClick()
        Assert.True(WaitFor(Function() form.cb_Output1.Checked And Not form.cb_output0.Checked))
    End Sub

    <Fact>
    Public Sub ReadsInputs()
        Connect()
        For Each bits In {1, 2}
            device.Inputs = bits
            form.bt_inputs_read.PerformClick()
            Assert.True(WaitFor(Function() form.cb_input0.Checked = ((bits And 1) = 1) And form.cb_input1.Checked = ((bits And 2) = 2)))
        Next
    End Sub

    <Fact>
    Public Sub ReadsCounters()
        Connect()
        For Each bits In {1, 0, 1, 3}
            device.Inputs = bits
        Next
        form.bt_counter_read0.PerformClick()
        Assert.True(Shows(2, 0))
        form.bt_counter_read1.PerformClick()
        Assert.True(Shows(2, 1))
        device.Inputs = 0
        device.Inputs = 3
        form.bt_counter_readall.PerformClick()
        Assert.True(Shows(3, 2))
    End Sub

    <Fact>
    Public Sub ClearsCounters()
        Connect()
        device.Inputs = 3
        form.bt_counter_readall.PerformClick()
        Assert.True(Shows(1, 1))
        form.bt_counter_clear0.PerformClick()
        Assert.True(Shows(0, 1))
        Assert.Equal(0L, device.Counter(0))
        form.bt_counter_clear1.PerformClick()
        Assert.True(Shows(0, 0))
        Assert.Equal(0L, device.Counter(1))

        device.Inputs = 0
        device.Inputs = 3
        form.bt_counter_readall.PerformClick()
        Assert.True(Shows(1, 1))
        form.bt_counter_clearall.PerformClick()
        Assert.True(Shows(0, 0))
        Assert.Equal(0L, device.Counter(0) + device.Counter(1))
    End Sub

    <Fact>
    Public Sub PollsAtTheIntervalSet()
        Connect()
        form.tb_interval.Text = "50"
        Assert.Equal(50, CInt(form.Timer_polling.Interval))

        form.cb_input_polling.Checked = True
        device.Inputs = 3
        Assert.True(WaitFor(Function() form.cb_input0.Checked And form.cb_input1.Checked))
        form.cb_input_polling.Checked = False

        form.cb_output_polling.Checked = True
        Request("GET /outputaccess0?PW=pw&State=ON&")
        Assert.True(WaitFor(Function() form.cb_output0.Checked))
        form.cb_output_polling.Checked = False

        form.cb_counter_polling.Checked = True
        device.Inputs = 0
        device.Inputs = 1
        Assert.True(Shows(2, 1))

        ' The answers to one tick's polls, which reach the form in one read, from a listener on
        ' the device's port.
        form.bt_disconnect.PerformClick()
        Assert.True(WaitFor(Function() form.bt_connect.Enabled))
        device.Stop()
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        listener.Server.SetSocketOption(Net.Sockets.SocketOptionLevel.Socket, Net.Sockets.SocketOptionName.ReuseAddress, True)
        listener.Start()
        Connect()
        Using link = listener.AcceptSocket()
            link.Send(Text.Encoding.ASCII.GetBytes("input;2output;2counter;4;5"))
            Assert.True(Shows(4, 5))
        End Using
        listener.Stop()
        Assert.False(form.cb_input0.Checked Or form.cb_output0.Checked)
        Assert.True(form.cb_input1.Checked And form.cb_Output1.Checked)
    End Sub

    <Fact>
    Public Sub IntervalOfZeroOrLessKeepsTheLast()
        form.tb_interval.Text = "40"
        form.tb_interval.Text = "0"
        Assert.Equal(40.0, form.timer_polling.Interval)
    End Sub
End Class
