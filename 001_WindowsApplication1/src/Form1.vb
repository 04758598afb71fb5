Imports System.Net.Sockets
Imports System.Net

Public Class Form1

    '-------------------Def der Strukturen und Delegatesubs zum Formmanipulieren aus dem Thread-----
    ' enthaelt alle Zustaende des Devices
    Structure IO_State
        ''' <summary>
        ''' Flags and counters filled in by callback_readdata from the device's replies and copied
        ''' onto the form by form_update; each flag comes from one bit of a single reply digit.
        ''' </summary>
        Dim outputstate0 As Boolean
        Dim outputstate1 As Boolean
        Dim inputstate0 As Boolean
        Dim inputstate1 As Boolean
        Dim countervalue0 As Long
        Dim countervalue1 As Long
    End Structure
    ''' <summary>
    ''' Takes no arguments so it can be passed to Me.Invoke, which runs these form changes on the
    ''' GUI thread even when a socket callback on another thread asks for them.
    ''' </summary>
    Private Delegate Sub DelegateSub()
    Private connectenable As DelegateSub = AddressOf connect_enable
    Private disconnectenable As DelegateSub = AddressOf disconnect_enable
    Private formupdate As DelegateSub = AddressOf form_update
    '--------------------------------------------------------------------------------------------------
    '---Sockets und Asynchrone Ueberprufungsvariablen

    Private TCP_client As Socket
    ''' <summary>
    ''' Set by callback_connect to the result of the connect; closeconnections later hands it to
    ''' EndReceive inside a Try that swallows any exception.
    ''' </summary>
    Private connection_ar As System.IAsyncResult
    ''' <summary>
    ''' Shared by every BeginReceive; callback_readdata decodes all of it and then clears it before
    ''' the next read fills it again.
    ''' </summary>
    Dim receivebuffer(511) As Byte  'Buffer is 512 byte long

    'Variablen zum Speichern der Zustaende der IO's selbst
    Dim IOState As IO_State

    '******************Allgemeiner Ablauf------------------------------
    'Zuerst Verbindung aufbauen Connectbutton
    'Bei erfolgreichem Verbindungsaufbau wird ein Thread aufgemacht, der die eintreffenden Daten verarbeitet
    'Statuswinkel werden vom Thread direkt gesetzt
    ' Asynchronen Socket in Hauptthread erzeugen
    ' Wenn verbunden: Asynchronen Socket aufmachen und Receivedatencallback
    '
    '--Thread terminieren Nach Typ:
    'Receive: Mit Verbindungsabbruch abschliessen
    '****************************************************************************

#Region "Funktionen"

    ''' <summary>
    ''' Called through Me.Invoke once EndConnect succeeds; starting the polling timer here means
    ''' Timer_polling_Tick only fires while a connection is believed to be open.
    ''' </summary>
    Private Sub connect_enable()  'Formmanipulationsroutine, im Haupt-GUI-Thread aufgerufen, siehe *Calls
        bt_connect.Enabled = False
        gb_io.Enabled = True
        bt_disconnect.Enabled = True
        Timer_polling.Enabled = True
        ToolStripStatusLabel1.Text = "Connected to " & tb_ip.Text & " : " & tb_port.Text
    End Sub

    ''' <summary>
    ''' Puts the form back into its unconnected state and stops polling; reached from
    ''' closeconnections and directly from the disconnect button.
    ''' </summary>
    Private Sub disconnect_enable()  'Formmanipulationsroutine, im Haupt-GUI-Thread aufgerufen, siehe *Calls
        bt_connect.Enabled = True
        gb_io.Enabled = False
        bt_disconnect.Enabled = False
        Timer_polling.Enabled = False
        ToolStripStatusLabel1.Text = "No Connection"
    End Sub

    ''' <summary>
    ''' Copies IOState onto the check boxes and counter text boxes; callback_readdata runs it
    ''' through Me.Invoke after each read, so controls change only on the GUI thread.
    ''' </summary>
    Private Sub form_update()
        If IOState.inputstate0 = True Then
            cb_input0.Checked = True
        Else
            cb_input0.Checked = False
        End If
        If IOState.inputstate1 = True Then
            cb_input1.Checked = True
        Else
            cb_input1.Checked = False
        End If
        If IOState.outputstate0 = True Then
            cb_output0.Checked = True
        Else
            cb_output0.Checked = False
        End If
        If IOState.outputstate1 = True Then
            cb_Output1.Checked = True
        Else
            cb_Output1.Checked = False
        End If
        tb_counter0.Text = CStr(IOState.countervalue0)
        tb_counter1.Text = CStr(IOState.countervalue1)
    End Sub


    Private Sub bt_connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_connect.Click
        ' And evaluates both tests; only the emptiness of the fields is checked here, and a
        ' malformed address is caught below.
        If tb_ip.Text <> "" And tb_port.Text <> "" Then 'Connectbutton nur freilassen, wenn IP und Port stimmen
            ' A new socket is made for every connect attempt, replacing the one left in
            ' TCP_client.
            TCP_client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            bt_connect.Enabled = False
            Try
                ' IPAddress.Parse throws on text that is not an address, and the Catch then resets
                ' the form; Val reads leading digits only, so "502x" gives port 502.
                Dim remoteEndPoint As New IPEndPoint(IPAddress.Parse(tb_ip.Text), CInt(Val(tb_port.Text)))
                ' Returns at once; callback_connect finishes the connect on a thread-pool thread
                ' and receives the socket as its state.
                TCP_client.BeginConnect(remoteEndPoint, AddressOf callback_connect, TCP_client)
            Catch ex As Exception
                closeconnections()
            End Try



        End If
    End Sub

    Private Sub callback_connect(ByVal ar As System.IAsyncResult)
        connection_ar = ar
        Try
            ' Throws if the connect failed, which skips the receive and sends control to the
            ' Catch.
            TCP_client.EndConnect(ar)
            ' Invoke blocks until the GUI has switched to the connected state, so the receive loop
            ' starts only after the controls are enabled.
            Me.Invoke(connectenable) 'Verbindungsbutton auf enabled=false, geschieht im hauptthread
            ' Starts the receive loop: each completion calls callback_readdata, which posts the
            ' next BeginReceive.
            TCP_client.BeginReceive(receivebuffer, 0, receivebuffer.Length, SocketFlags.None, AddressOf callback_readdata, TCP_client)
        Catch ex As Exception
            closeconnections()
            Me.Invoke(New MethodInvoker(Sub() StatusBar1.Text = "error on connecting"))
        End Try

    End Sub

    Private Sub callback_readdata(ByVal ar As System.IAsyncResult)
        Dim size As Integer
        Dim temps As String
        Dim commandstring As String

        ' If the socket is no longer connected, nothing is read and the form is not updated.
        If TCP_client.Connected = True Then
            Try
                ' If EndReceive throws, size keeps its default 0 and the branch below closes the
                ' connection.
                size = TCP_client.EndReceive(ar)
            Catch ex As Exception
            End Try

            ' A zero-byte receive means the peer closed the stream, so no further read is posted
            ' and the chain of callbacks ends here.
            If size = 0 Then 'Stream leer
                closeconnections()
                Exit Sub 'Thread terminieren abnehmen
            Else
                ' The whole 512-byte buffer is decoded; because it is cleared after every read,
                ' bytes past the received data come out as null characters.
                temps = System.Text.Encoding.ASCII.GetString(receivebuffer, 0, receivebuffer.Length)
                Array.Clear(receivebuffer, 0, receivebuffer.Length)
                Try
                    ' The next read is posted before parsing, so incoming data can be received
                    ' while this reply is processed.
                    TCP_client.BeginReceive(receivebuffer, 0, receivebuffer.Length, SocketFlags.None, AddressOf callback_readdata, TCP_client)
                    'Datenlesen endlos realisieren
                Catch ex As Exception
                    closeconnections()
                End Try

                ' Replies that came in one read are taken one by one.
                For Each temps In System.Text.RegularExpressions.Regex.Split(temps, "(?=input|output|counter)")
                    ' The first letter picks the reply kind: i for input, o for output, c for
                    ' counter.
                    commandstring = Mid(temps, 1, 1) ' aktuelle Commandoart aufspalten
                    If commandstring = "i" Then
                        ' Reads the single character after "input" and its separator: with
                        ' "input=3", Val("3") is 3, bit 1 sets input 0 and bit 2 sets input 1; "2"
                        ' sets only input 1.
                        If (CLng(Val(Mid(temps, 7, 1))) And 1) = 1 Then
                            IOState.inputstate0 = True
                        Else
                            IOState.inputstate0 = False
                        End If
                        If (CLng(Val(Mid(temps, 7, 1))) And 2) = 2 Then
                            IOState.inputstate1 = True
                        Else
                            IOState.inputstate1 = False
                        End If
                    ElseIf commandstring = "o" Then
                        ' Same bit test as inputs, one position later because "output" is one
                        ' letter longer: "output=1" turns on output 0 only.
                        If (CLng(Val(Mid(temps, 8, 1))) And 1) = 1 Then
                            IOState.outputstate0 = True
                        Else
                            IOState.outputstate0 = False
                        End If
                        If (CLng(Val(Mid(temps, 8, 1))) And 2) = 2 Then
                            IOState.outputstate1 = True
                        Else
                            IOState.outputstate1 = False
                        End If
                    ElseIf commandstring = "c" Then
                        ' Character 8 follows "counter": a digit selects one counter, whose value
                        ' starts at character 10, e.g. "counter0=123" gives 123.
                        If Mid(temps, 8, 1) = "0" Then
                            IOState.countervalue0 = CLng(Mid(temps, 10))
                        End If
                        If Mid(temps, 8, 1) = "1" Then
                            IOState.countervalue1 = CLng(Mid(temps, 10))
                        End If
                        ' A semicolon there means both counters in one reply: for "counter;12;34"
                        ' the second semicolon is at 11, so counter 0 is "12" and counter 1 is
                        ' Val("34")=34, with Val ignoring any trailing text.
                        If Mid(temps, 8, 1) = ";" Then
                            Dim pos As Integer = InStr(9, temps, ";")
                            IOState.countervalue0 = CLng(Val(Mid(temps, 9, pos - 9)))
                            IOState.countervalue1 = CLng(Val(Mid(temps, pos + 1)))

                        End If
                    End If
                Next

            End If

            ' Runs after every non-empty read, even when no piece matched, so the form always
            ' shows the current IOState.
            Me.Invoke(formupdate)
        End If
    End Sub

    ''' <summary>
    ''' Sends synchronously on the calling thread, which for the buttons and timer is the GUI
    ''' thread; a failed send tears down the connection.
    ''' </summary>
    Private Sub sendcommand(ByVal sendstring As String)
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes(sendstring)
        Try
            TCP_client.Send(data)
        Catch ex As Exception
            closeconnections()
        End Try


    End Sub

    ''' <summary>
    ''' Each step sits in its own Try so a failure in one does not skip the later ones; the method
    ''' ends by resetting the form through Invoke whether it was called from the GUI thread or a
    ''' socket callback.
    ''' </summary>
    Private Sub closeconnections()
        Try
            TCP_client.EndReceive(connection_ar)
        Catch ex As Exception
        End Try
        Try
            TCP_client.Shutdown(SocketShutdown.Both)
        Catch ex As Exception
        End Try
        Try
            TCP_client.Close()
        Catch ex As Exception
        End Try

        Me.Invoke(disconnectenable)
    End Sub

#End Region

#Region "Menue"

#End Region
#Region "ControlObjects"

    ''' <summary>
    ''' Sends the check box's state as it stands when the mouse is released, turning output 0 on or
    ''' off; the password text goes into every request unchanged.
    ''' </summary>
    Private Sub cb_output0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_output0.MouseUp
        If cb_output0.Checked Then
            sendcommand("GET /outputaccess0?PW=" & tb_password.Text & "&State=ON&")
        Else
            sendcommand("GET /outputaccess0?PW=" & tb_password.Text & "&State=OFF&")
        End If
    End Sub

    Private Sub cb_Output1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_Output1.MouseUp
        If cb_Output1.Checked Then
            sendcommand("GET /outputaccess1?PW=" & tb_password.Text & "&State=ON&")
        Else
            sendcommand("GET /outputaccess1?PW=" & tb_password.Text & "&State=OFF&")
        End If
    End Sub

    ''' <summary>
    ''' Only requests the state; the reply arrives later through callback_readdata, which updates
    ''' the form.
    ''' </summary>
    Private Sub bt_outputs_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_outputs_read.Click
        sendcommand("GET /output?PW=" & tb_password.Text & "&")
    End Sub

    Private Sub bt_inputs_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_inputs_read.Click
        sendcommand("GET /input?PW=" & tb_password.Text & "&")
    End Sub

    Private Sub bt_counter_read0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_read0.Click
        sendcommand("GET /counter0?PW=" & tb_password.Text & "&")
    End Sub

    Private Sub bt_counter_read1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_read1.Click
        sendcommand("GET /counter1?PW=" & tb_password.Text & "&")
    End Sub

    ''' <summary>
    ''' Requests both counters at once; callback_readdata decodes the reply form with two
    ''' semicolon-separated values.
    ''' </summary>
    Private Sub bt_counter_readall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_readall.Click
        sendcommand("GET /counter?PW=" & tb_password.Text & "&")
    End Sub

    Private Sub bt_counter_clear0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clear0.Click
        sendcommand("GET /counterclear0?PW=" & tb_password.Text & "&")
    End Sub

    Private Sub bt_counter_clear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clear1.Click
        sendcommand("GET /counterclear1?PW=" & tb_password.Text & "&")
    End Sub

    ''' <summary>
    ''' Asks the device to clear the counters; the displayed values change only when a later counter
    ''' reply is parsed.
    ''' </summary>
    Private Sub bt_counter_clearall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clearall.Click
        sendcommand("GET /counterclear?PW=" & tb_password.Text & "&")
    End Sub

    ''' <summary>
    ''' Each checked polling box sends one request per tick, so with all three checked, three
    ''' requests go out every interval.
    ''' </summary>
    Private Sub Timer_polling_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_polling.Tick
        If cb_input_polling.Checked And TCP_client.Connected Then
            sendcommand("GET /input?PW=" & tb_password.Text & "&")
        End If
        If cb_output_polling.Checked And TCP_client.Connected Then
            sendcommand("GET /output?PW=" & tb_password.Text & "&")
        End If
        If cb_counter_polling.Checked And TCP_client.Connected Then
            sendcommand("GET /counter?PW=" & tb_password.Text & "&")
        End If
    End Sub

    Private Sub tb_interval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_interval.TextChanged
        ' Val reads leading digits, so "250ms" sets 250; blank, zero or fractional entries below 1
        ' leave the interval unchanged.
        If Val(tb_interval.Text) >= 1 Then Timer_polling.Interval = CInt(Val(tb_interval.Text))
    End Sub

    Private Sub bt_disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_disconnect.Click
        'Hauptschliesfunktion einsetzen und trennen
        Me.Invoke(disconnectenable)
        closeconnections()

    End Sub
#End Region


End Class
