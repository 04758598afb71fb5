' Runs a Windows Forms client for a device that speaks a plain ASCII request protocol over one TCP
' socket. The connect button opens the socket asynchronously. The connect callback then enables
' the I/O controls and the polling timer, and starts a receive loop. Button handlers, checkbox
' handlers and the timer send short "GET /…?PW=…&" strings through sendcommand. callback_readdata
' splits incoming text into input, output and counter replies and writes them back into the
' controls. Any send or receive failure, or a zero-byte read, goes through closeconnections, which
' stops polling and resets the UI to the disconnected state.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every handler and replaced with a new socket on each connect.
    ''' </summary>
    Private TCP_client As Socket
    ''' <summary>
    ''' Holds 512 bytes, the most one receive can deliver; each read is decoded before the buffer is
    ''' handed to the next BeginReceive.
    ''' </summary>
    Private receivebuffer(511) As Byte

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub bt_connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_connect.Click
        ' With both boxes filled, a bad address makes IPAddress.Parse throw, and a port above
        ' 65535 makes the endpoint constructor throw. The catch closes the socket and re-enables
        ' the connect button.
        If tb_ip.Text <> "" And tb_port.Text <> "" Then
            TCP_client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            bt_connect.Enabled = False
            Try
                ' Val reads the leading number of the port text, so "abc" gives port 0 and "502x"
                ' gives 502.
                Dim remoteEndPoint As New IPEndPoint(IPAddress.Parse(tb_ip.Text), CInt(Val(tb_port.Text)))
                TCP_client.BeginConnect(remoteEndPoint, AddressOf callback_connect, TCP_client)
            Catch exce As Exception
                closeconnections()
                MessageBox.Show(exce.Message, "Socket Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

    Private Sub callback_connect(ByVal ar As IAsyncResult)
        ' Socket callbacks come on a pool thread; the form's controls are changed on its own thread.
        If InvokeRequired Then
            Invoke(New AsyncCallback(AddressOf callback_connect), ar)
            Exit Sub
        End If
        ' The UI is switched to connected before EndConnect confirms the connection; a failed
        ' connect is undone by the catch below.
        bt_connect.Enabled = False
        gb_io.Enabled = True
        bt_disconnect.Enabled = True
        StatusBar1.Text = "Connected to " + tb_ip.Text + " : " + tb_port.Text
        timer_polling.Enabled = True

        Try
            TCP_client.EndConnect(ar)
            TCP_client.BeginReceive(receivebuffer, 0, receivebuffer.Length, SocketFlags.None, AddressOf callback_readdata, TCP_client)
        Catch exce As Exception
            closeconnections()
            ' Set after closeconnections so that it overwrites the "no connection" text that
            ' closeconnections writes.
            StatusBar1.Text = "error on connecting"
        End Try
    End Sub

    Private Sub sendcommand(ByVal sendstring As String)
        ' Characters outside ASCII are encoded as "?", and the string goes out as is, with no line
        ' ending added.
        Dim sendbyte As Byte() = Encoding.ASCII.GetBytes(sendstring)
        Try
            TCP_client.Send(sendbyte)
        Catch exce As Exception
            closeconnections()
        End Try
    End Sub

    Private Sub callback_readdata(ByVal ar As IAsyncResult)
        If InvokeRequired Then
            Invoke(New AsyncCallback(AddressOf callback_readdata), ar)
            Exit Sub
        End If
        Dim readbytes As Integer
        If TCP_client.Connected Then
            Try
                ' If EndReceive throws, readbytes stays 0, so the failure is handled like a closed
                ' connection.
                readbytes = TCP_client.EndReceive(ar)
            Catch exc As Exception
            End Try

            ' A zero-byte read means the peer closed its side.
            If readbytes = 0 Then
                closeconnections()
            Else
                ' The bytes read are decoded before the next BeginReceive reuses the buffer.
                Dim readdata As String = Encoding.ASCII.GetString(receivebuffer, 0, readbytes)
                Dim status As String
                Dim pos As Integer
                Try
                    TCP_client.BeginReceive(receivebuffer, 0, receivebuffer.Length, SocketFlags.None, AddressOf callback_readdata, TCP_client)
                Catch exce As Exception
                    closeconnections()
                End Try


                ' Replies that came in one read are taken one by one.
                For Each readdata In System.Text.RegularExpressions.Regex.Split(readdata, "(?=input|output|counter)")
                    ' The lookahead keeps each keyword at the start of its piece, so
                    ' "input;3output;1" splits into "input;3" and "output;1". A piece starting
                    ' with any other letter, such as an empty one, changes nothing.
                    status = Mid(readdata, 1, 1)

                    If status = "i" Then
                        ' Character 7 follows "input;" and is read as a bit mask. For "input;3",
                        ' Val gives 3, which sets bits 1 and 2, so both inputs are checked; a
                        ' non-digit gives 0.
                        If (Val(Mid(readdata, 7, 1)) And 1) = 1 Then
                            cb_input0.Checked = True
                        Else : cb_input0.Checked = False
                        End If

                        If (Val(Mid(readdata, 7, 1)) And 2) = 2 Then
                            cb_input1.Checked = True
                        Else : cb_input1.Checked = False
                        End If
                    Else
                        If (status = "o") Then
                            ' Character 8 follows "output;". For "output;2", bit 1 is clear and
                            ' bit 2 is set, so output 0 is unchecked and output 1 is checked.
                            If (Val(Mid(readdata, 8, 1)) And 1) = 1 Then
                                cb_output0.Checked = True
                            Else : cb_output0.Checked = False
                            End If
                            If (Val(Mid(readdata, 8, 1)) And 2) = 2 Then
                                cb_output1.Checked = True
                            Else : cb_output1.Checked = False
                            End If
                        Else
                            If (status = "c") Then
                                ' For "counter0;123", character 8 is the counter index, character
                                ' 9 is the separator, and the value "123" starts at character 10.
                                If Mid(readdata, 8, 1) = "0" Then tb_counter0.Text = Mid(readdata, 10)
                                If Mid(readdata, 8, 1) = "1" Then tb_counter1.Text = Mid(readdata, 10)
                                ' A ";" at character 8 means both counters; if the next ";" is at 11,
                                ' counter 0 is characters 9 to 10, and counter 1 runs to the end.
                                If Mid(readdata, 8, 1) = ";" Then
                                    pos = InStr(9, readdata, ";")
                                    tb_counter0.Text = Mid(readdata, 9, pos - 9)
                                    tb_counter1.Text = Mid(readdata, pos + 1)
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub closeconnections()
        ' Polling stops first so the timer sends no requests while the socket is being closed.
        timer_polling.Enabled = False
        Dim ar As IAsyncResult

        Try
            TCP_client.EndReceive(ar)
        Catch exc As Exception

        End Try

        ' Each teardown step has its own Try, so a failure in one still lets the later steps and
        ' the UI reset run.
        Try
            TCP_client.Shutdown(SocketShutdown.Both)
        Catch exc As Exception

        End Try
        Try
            TCP_client.Close()
        Catch exc As Exception

        End Try


        bt_connect.Enabled = True

        gb_io.Enabled = False

        bt_disconnect.Enabled = False
        StatusBar1.Text = "no connection"
    End Sub

    Private Sub bt_disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_disconnect.Click
        ' Disabled right away so a second click cannot start another close.
        bt_disconnect.Enabled = False
        closeconnections()
    End Sub

    Private Sub cb_output0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_output0.MouseUp
        ' The command mirrors the box state at mouse-up: checked sends State=ON, unchecked sends
        ' State=OFF.
        If cb_output0.Checked Then
            sendcommand("GET /outputaccess0?PW=" + tb_password.Text + "&State=ON&")
        Else
            sendcommand("GET /outputaccess0?PW=" + tb_password.Text + "&State=OFF&")
        End If
    End Sub

    Private Sub cb_output1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_output1.MouseUp
        If cb_output1.Checked Then
            sendcommand("GET /outputaccess1?PW=" + tb_password.Text + "&State=ON&")
        Else
            sendcommand("GET /outputaccess1?PW=" + tb_password.Text + "&State=OFF&")
        End If
    End Sub

    Private Sub bt_outputs_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_outputs_read.Click
        ' The reply comes back through callback_readdata and updates the output checkboxes.
        sendcommand("GET /output?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub bt_inputs_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_inputs_read.Click
        sendcommand("GET /input?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub bt_counter_read0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_read0.Click
        sendcommand("GET /counter0?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub bt_counter_read1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_read1.Click
        sendcommand("GET /counter1?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub bt_counter_clear0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clear0.Click
        sendcommand("GET /counterclear0?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub bt_counter_clear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clear1.Click
        sendcommand("GET /counterclear1?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub bt_counter_readall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_readall.Click
        ' Reads both counters at once; the reply is parsed by the ";" branch of callback_readdata.
        sendcommand("GET /counter?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub bt_counter_clearall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clearall.Click
        sendcommand("GET /counterclear?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub timer_polling_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles timer_polling.Elapsed
        ' Each checked polling option sends its request while the socket reports connected;
        ' replies arrive through the receive loop.
        If cb_input_polling.Checked And TCP_client.Connected Then sendcommand("GET /input?PW=" + tb_password.Text + "&")
        If cb_output_polling.Checked And TCP_client.Connected Then sendcommand("GET /output?PW=" + tb_password.Text + "&")
        If cb_output_polling.Checked And TCP_client.Connected Then sendcommand("GET /output?PW=" + tb_password.Text + "&")
        If cb_counter_polling.Checked And TCP_client.Connected Then sendcommand("GET /counter?PW=" + tb_password.Text + "&")
    End Sub

    Private Sub tb_interval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_interval.TextChanged
        ' Val takes the leading number of the text, so "250ms" gives 250 ms. Text with no number,
        ' or a value of 0 or below, leaves the interval unchanged.
        Dim interval As Double = Val(tb_interval.Text)
        If interval > 0 Then timer_polling.Interval = interval
    End Sub
End Class
