Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents gb_io As System.Windows.Forms.GroupBox
    Friend WithEvents cb_output0 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_output1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_input0 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_input1 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_counter0 As System.Windows.Forms.Label
    Friend WithEvents lb_counter1 As System.Windows.Forms.Label
    Friend WithEvents tb_counter0 As System.Windows.Forms.TextBox
    Friend WithEvents tb_counter1 As System.Windows.Forms.TextBox
    Friend WithEvents bt_counter_read0 As System.Windows.Forms.Button
    Friend WithEvents bt_counter_read1 As System.Windows.Forms.Button
    Friend WithEvents bt_counter_clear0 As System.Windows.Forms.Button
    Friend WithEvents bt_counter_clear1 As System.Windows.Forms.Button
    Friend WithEvents bt_outputs_read As System.Windows.Forms.Button
    Friend WithEvents bt_inputs_read As System.Windows.Forms.Button
    Friend WithEvents lb_counter_all As System.Windows.Forms.Label
    Friend WithEvents bt_counter_readall As System.Windows.Forms.Button
    Friend WithEvents bt_counter_clearall As System.Windows.Forms.Button
    Friend WithEvents cb_output_polling As System.Windows.Forms.CheckBox
    Friend WithEvents cb_input_polling As System.Windows.Forms.CheckBox
    Friend WithEvents cb_counter_polling As System.Windows.Forms.CheckBox
    Friend WithEvents lb_interval As System.Windows.Forms.Label
    Friend WithEvents tb_interval As System.Windows.Forms.TextBox
    Friend WithEvents gb_ip As System.Windows.Forms.GroupBox
    Friend WithEvents tb_ip As System.Windows.Forms.TextBox
    Friend WithEvents tb_port As System.Windows.Forms.TextBox
    Friend WithEvents tb_password As System.Windows.Forms.TextBox
    Friend WithEvents bt_connect As System.Windows.Forms.Button
    Friend WithEvents bt_disconnect As System.Windows.Forms.Button
    Friend WithEvents lb_ip As System.Windows.Forms.Label
    Friend WithEvents lb_port As System.Windows.Forms.Label
    Friend WithEvents lb_passwort As System.Windows.Forms.Label
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents timer_polling As System.Timers.Timer
    'Erforderlich für den Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.gb_io = New System.Windows.Forms.GroupBox
        Me.tb_interval = New System.Windows.Forms.TextBox
        Me.lb_interval = New System.Windows.Forms.Label
        Me.cb_counter_polling = New System.Windows.Forms.CheckBox
        Me.cb_input_polling = New System.Windows.Forms.CheckBox
        Me.cb_output_polling = New System.Windows.Forms.CheckBox
        Me.bt_counter_clearall = New System.Windows.Forms.Button
        Me.bt_counter_readall = New System.Windows.Forms.Button
        Me.lb_counter_all = New System.Windows.Forms.Label
        Me.bt_inputs_read = New System.Windows.Forms.Button
        Me.bt_outputs_read = New System.Windows.Forms.Button
        Me.bt_counter_clear1 = New System.Windows.Forms.Button
        Me.bt_counter_clear0 = New System.Windows.Forms.Button
        Me.bt_counter_read1 = New System.Windows.Forms.Button
        Me.bt_counter_read0 = New System.Windows.Forms.Button
        Me.tb_counter1 = New System.Windows.Forms.TextBox
        Me.tb_counter0 = New System.Windows.Forms.TextBox
        Me.lb_counter1 = New System.Windows.Forms.Label
        Me.lb_counter0 = New System.Windows.Forms.Label
        Me.cb_input1 = New System.Windows.Forms.CheckBox
        Me.cb_input0 = New System.Windows.Forms.CheckBox
        Me.cb_output1 = New System.Windows.Forms.CheckBox
        Me.cb_output0 = New System.Windows.Forms.CheckBox
        Me.gb_ip = New System.Windows.Forms.GroupBox
        Me.lb_passwort = New System.Windows.Forms.Label
        Me.lb_port = New System.Windows.Forms.Label
        Me.lb_ip = New System.Windows.Forms.Label
        Me.bt_disconnect = New System.Windows.Forms.Button
        Me.bt_connect = New System.Windows.Forms.Button
        Me.tb_password = New System.Windows.Forms.TextBox
        Me.tb_port = New System.Windows.Forms.TextBox
        Me.tb_ip = New System.Windows.Forms.TextBox
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.timer_polling = New System.Timers.Timer
        Me.gb_io.SuspendLayout()
        Me.gb_ip.SuspendLayout()
        CType(Me.timer_polling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gb_io
        '
        Me.gb_io.Controls.Add(Me.tb_interval)
        Me.gb_io.Controls.Add(Me.lb_interval)
        Me.gb_io.Controls.Add(Me.cb_counter_polling)
        Me.gb_io.Controls.Add(Me.cb_input_polling)
        Me.gb_io.Controls.Add(Me.cb_output_polling)
        Me.gb_io.Controls.Add(Me.bt_counter_clearall)
        Me.gb_io.Controls.Add(Me.bt_counter_readall)
        Me.gb_io.Controls.Add(Me.lb_counter_all)
        Me.gb_io.Controls.Add(Me.bt_inputs_read)
        Me.gb_io.Controls.Add(Me.bt_outputs_read)
        Me.gb_io.Controls.Add(Me.bt_counter_clear1)
        Me.gb_io.Controls.Add(Me.bt_counter_clear0)
        Me.gb_io.Controls.Add(Me.bt_counter_read1)
        Me.gb_io.Controls.Add(Me.bt_counter_read0)
        Me.gb_io.Controls.Add(Me.tb_counter1)
        Me.gb_io.Controls.Add(Me.tb_counter0)
        Me.gb_io.Controls.Add(Me.lb_counter1)
        Me.gb_io.Controls.Add(Me.lb_counter0)
        Me.gb_io.Controls.Add(Me.cb_input1)
        Me.gb_io.Controls.Add(Me.cb_input0)
        Me.gb_io.Controls.Add(Me.cb_output1)
        Me.gb_io.Controls.Add(Me.cb_output0)
        Me.gb_io.Enabled = False
        Me.gb_io.Location = New System.Drawing.Point(8, 8)
        Me.gb_io.Name = "gb_io"
        Me.gb_io.Size = New System.Drawing.Size(440, 136)
        Me.gb_io.TabIndex = 0
        Me.gb_io.TabStop = False
        Me.gb_io.Text = "Input/output Control"
        '
        'tb_interval
        '
        Me.tb_interval.Location = New System.Drawing.Point(248, 104)
        Me.tb_interval.Name = "tb_interval"
        Me.tb_interval.Size = New System.Drawing.Size(64, 20)
        Me.tb_interval.TabIndex = 21
        Me.tb_interval.Text = "250"
        '
        'lb_interval
        '
        Me.lb_interval.Location = New System.Drawing.Point(192, 104)
        Me.lb_interval.Name = "lb_interval"
        Me.lb_interval.Size = New System.Drawing.Size(48, 16)
        Me.lb_interval.TabIndex = 20
        Me.lb_interval.Text = "Interval"
        '
        'cb_counter_polling
        '
        Me.cb_counter_polling.Location = New System.Drawing.Point(328, 104)
        Me.cb_counter_polling.Name = "cb_counter_polling"
        Me.cb_counter_polling.Size = New System.Drawing.Size(64, 16)
        Me.cb_counter_polling.TabIndex = 19
        Me.cb_counter_polling.Text = "Polling"
        '
        'cb_input_polling
        '
        Me.cb_input_polling.Location = New System.Drawing.Point(104, 104)
        Me.cb_input_polling.Name = "cb_input_polling"
        Me.cb_input_polling.Size = New System.Drawing.Size(64, 16)
        Me.cb_input_polling.TabIndex = 18
        Me.cb_input_polling.Text = "Polling"
        '
        'cb_output_polling
        '
        Me.cb_output_polling.Location = New System.Drawing.Point(16, 104)
        Me.cb_output_polling.Name = "cb_output_polling"
        Me.cb_output_polling.Size = New System.Drawing.Size(64, 16)
        Me.cb_output_polling.TabIndex = 17
        Me.cb_output_polling.Text = "Polling"
        '
        'bt_counter_clearall
        '
        Me.bt_counter_clearall.Location = New System.Drawing.Point(376, 72)
        Me.bt_counter_clearall.Name = "bt_counter_clearall"
        Me.bt_counter_clearall.Size = New System.Drawing.Size(48, 24)
        Me.bt_counter_clearall.TabIndex = 16
        Me.bt_counter_clearall.Text = "Clear"
        '
        'bt_counter_readall
        '
        Me.bt_counter_readall.Location = New System.Drawing.Point(320, 72)
        Me.bt_counter_readall.Name = "bt_counter_readall"
        Me.bt_counter_readall.Size = New System.Drawing.Size(48, 24)
        Me.bt_counter_readall.TabIndex = 15
        Me.bt_counter_readall.Text = "Read"
        '
        'lb_counter_all
        '
        Me.lb_counter_all.Location = New System.Drawing.Point(192, 72)
        Me.lb_counter_all.Name = "lb_counter_all"
        Me.lb_counter_all.Size = New System.Drawing.Size(72, 16)
        Me.lb_counter_all.TabIndex = 14
        Me.lb_counter_all.Text = "Counter all"
        '
        'bt_inputs_read
        '
        Me.bt_inputs_read.Location = New System.Drawing.Point(104, 72)
        Me.bt_inputs_read.Name = "bt_inputs_read"
        Me.bt_inputs_read.Size = New System.Drawing.Size(80, 24)
        Me.bt_inputs_read.TabIndex = 13
        Me.bt_inputs_read.Text = "Read all"
        '
        'bt_outputs_read
        '
        Me.bt_outputs_read.Location = New System.Drawing.Point(16, 72)
        Me.bt_outputs_read.Name = "bt_outputs_read"
        Me.bt_outputs_read.Size = New System.Drawing.Size(80, 24)
        Me.bt_outputs_read.TabIndex = 12
        Me.bt_outputs_read.Text = "Read all"
        '
        'bt_counter_clear1
        '
        Me.bt_counter_clear1.Location = New System.Drawing.Point(376, 40)
        Me.bt_counter_clear1.Name = "bt_counter_clear1"
        Me.bt_counter_clear1.Size = New System.Drawing.Size(48, 24)
        Me.bt_counter_clear1.TabIndex = 11
        Me.bt_counter_clear1.Text = "Clear"
        '
        'bt_counter_clear0
        '
        Me.bt_counter_clear0.Location = New System.Drawing.Point(376, 16)
        Me.bt_counter_clear0.Name = "bt_counter_clear0"
        Me.bt_counter_clear0.Size = New System.Drawing.Size(48, 24)
        Me.bt_counter_clear0.TabIndex = 10
        Me.bt_counter_clear0.Text = "Clear"
        '
        'bt_counter_read1
        '
        Me.bt_counter_read1.Location = New System.Drawing.Point(320, 40)
        Me.bt_counter_read1.Name = "bt_counter_read1"
        Me.bt_counter_read1.Size = New System.Drawing.Size(48, 24)
        Me.bt_counter_read1.TabIndex = 9
        Me.bt_counter_read1.Text = "Read"
        '
        'bt_counter_read0
        '
        Me.bt_counter_read0.Location = New System.Drawing.Point(320, 16)
        Me.bt_counter_read0.Name = "bt_counter_read0"
        Me.bt_counter_read0.Size = New System.Drawing.Size(48, 24)
        Me.bt_counter_read0.TabIndex = 8
        Me.bt_counter_read0.Text = "Read"
        '
        'tb_counter1
        '
        Me.tb_counter1.Location = New System.Drawing.Point(248, 40)
        Me.tb_counter1.Name = "tb_counter1"
        Me.tb_counter1.Size = New System.Drawing.Size(64, 20)
        Me.tb_counter1.TabIndex = 7
        Me.tb_counter1.Text = ""
        '
        'tb_counter0
        '
        Me.tb_counter0.Location = New System.Drawing.Point(248, 16)
        Me.tb_counter0.Name = "tb_counter0"
        Me.tb_counter0.Size = New System.Drawing.Size(64, 20)
        Me.tb_counter0.TabIndex = 6
        Me.tb_counter0.Text = ""
        '
        'lb_counter1
        '
        Me.lb_counter1.Location = New System.Drawing.Point(192, 48)
        Me.lb_counter1.Name = "lb_counter1"
        Me.lb_counter1.Size = New System.Drawing.Size(56, 16)
        Me.lb_counter1.TabIndex = 5
        Me.lb_counter1.Text = "Counter 1"
        '
        'lb_counter0
        '
        Me.lb_counter0.Location = New System.Drawing.Point(192, 24)
        Me.lb_counter0.Name = "lb_counter0"
        Me.lb_counter0.Size = New System.Drawing.Size(56, 16)
        Me.lb_counter0.TabIndex = 4
        Me.lb_counter0.Text = "Counter 0"
        '
        'cb_input1
        '
        Me.cb_input1.Location = New System.Drawing.Point(104, 48)
        Me.cb_input1.Name = "cb_input1"
        Me.cb_input1.Size = New System.Drawing.Size(72, 16)
        Me.cb_input1.TabIndex = 3
        Me.cb_input1.Text = "Input 1"
        '
        'cb_input0
        '
        Me.cb_input0.Location = New System.Drawing.Point(104, 24)
        Me.cb_input0.Name = "cb_input0"
        Me.cb_input0.Size = New System.Drawing.Size(72, 16)
        Me.cb_input0.TabIndex = 2
        Me.cb_input0.Text = "Input 0"
        '
        'cb_output1
        '
        Me.cb_output1.Location = New System.Drawing.Point(16, 48)
        Me.cb_output1.Name = "cb_output1"
        Me.cb_output1.Size = New System.Drawing.Size(72, 16)
        Me.cb_output1.TabIndex = 1
        Me.cb_output1.Text = "Output 1"
        '
        'cb_output0
        '
        Me.cb_output0.Location = New System.Drawing.Point(16, 24)
        Me.cb_output0.Name = "cb_output0"
        Me.cb_output0.Size = New System.Drawing.Size(72, 16)
        Me.cb_output0.TabIndex = 0
        Me.cb_output0.Text = "Output 0"
        '
        'gb_ip
        '
        Me.gb_ip.Controls.Add(Me.lb_passwort)
        Me.gb_ip.Controls.Add(Me.lb_port)
        Me.gb_ip.Controls.Add(Me.lb_ip)
        Me.gb_ip.Controls.Add(Me.bt_disconnect)
        Me.gb_ip.Controls.Add(Me.bt_connect)
        Me.gb_ip.Controls.Add(Me.tb_password)
        Me.gb_ip.Controls.Add(Me.tb_port)
        Me.gb_ip.Controls.Add(Me.tb_ip)
        Me.gb_ip.Location = New System.Drawing.Point(8, 152)
        Me.gb_ip.Name = "gb_ip"
        Me.gb_ip.Size = New System.Drawing.Size(440, 80)
        Me.gb_ip.TabIndex = 1
        Me.gb_ip.TabStop = False
        Me.gb_ip.Text = "Connection Control"
        '
        'lb_passwort
        '
        Me.lb_passwort.Location = New System.Drawing.Point(208, 32)
        Me.lb_passwort.Name = "lb_passwort"
        Me.lb_passwort.Size = New System.Drawing.Size(88, 16)
        Me.lb_passwort.TabIndex = 7
        Me.lb_passwort.Text = "Password"
        '
        'lb_port
        '
        Me.lb_port.Location = New System.Drawing.Point(144, 32)
        Me.lb_port.Name = "lb_port"
        Me.lb_port.Size = New System.Drawing.Size(56, 16)
        Me.lb_port.TabIndex = 6
        Me.lb_port.Text = "Port"
        '
        'lb_ip
        '
        Me.lb_ip.Location = New System.Drawing.Point(16, 32)
        Me.lb_ip.Name = "lb_ip"
        Me.lb_ip.Size = New System.Drawing.Size(80, 16)
        Me.lb_ip.TabIndex = 5
        Me.lb_ip.Text = "IP-Address"
        '
        'bt_disconnect
        '
        Me.bt_disconnect.Enabled = False
        Me.bt_disconnect.Location = New System.Drawing.Point(344, 48)
        Me.bt_disconnect.Name = "bt_disconnect"
        Me.bt_disconnect.Size = New System.Drawing.Size(88, 24)
        Me.bt_disconnect.TabIndex = 4
        Me.bt_disconnect.Text = "Disconnect"
        '
        'bt_connect
        '
        Me.bt_connect.Location = New System.Drawing.Point(344, 16)
        Me.bt_connect.Name = "bt_connect"
        Me.bt_connect.Size = New System.Drawing.Size(88, 24)
        Me.bt_connect.TabIndex = 3
        Me.bt_connect.Text = "Connect"
        '
        'tb_password
        '
        Me.tb_password.Location = New System.Drawing.Point(208, 48)
        Me.tb_password.Name = "tb_password"
        Me.tb_password.Size = New System.Drawing.Size(120, 20)
        Me.tb_password.TabIndex = 2
        Me.tb_password.Text = ""
        '
        'tb_port
        '
        Me.tb_port.Location = New System.Drawing.Point(144, 48)
        Me.tb_port.Name = "tb_port"
        Me.tb_port.Size = New System.Drawing.Size(56, 20)
        Me.tb_port.TabIndex = 1
        Me.tb_port.Text = "80"
        '
        'tb_ip
        '
        Me.tb_ip.Location = New System.Drawing.Point(16, 48)
        Me.tb_ip.Name = "tb_ip"
        Me.tb_ip.Size = New System.Drawing.Size(120, 20)
        Me.tb_ip.TabIndex = 0
        Me.tb_ip.Text = "10.40.22.21"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 237)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(456, 16)
        Me.StatusBar1.TabIndex = 2
        Me.StatusBar1.Text = "No Connection"
        '
        'timer_polling
        '
        Me.timer_polling.Interval = 250
        Me.timer_polling.SynchronizingObject = Me
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(456, 253)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.gb_ip)
        Me.Controls.Add(Me.gb_io)
        Me.Name = "Form1"
        Me.Text = "Web-IO Ascii Client"
        Me.gb_io.ResumeLayout(False)
        Me.gb_ip.ResumeLayout(False)
        CType(Me.timer_polling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
