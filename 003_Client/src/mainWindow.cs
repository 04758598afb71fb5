/*
 * Controls a networked I/O device from a Windows Forms window over one asynchronous TCP socket. It
 * sends plain-text GET-style requests that carry the password field and reads back short ASCII
 * replies. Connecting creates the socket, and connectCallback finishes the connect, enables the
 * I/O controls and starts a receive loop that re-arms itself on the shared buffer. Each reply is
 * dispatched by its first character to the output checkboxes, the input checkboxes or the counter
 * boxes. Polling checkboxes start form timers whose ticks resend the matching read-all request
 * while the socket is connected.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Globalization;
using System.Net;
using System.Text;
using System.Net.Sockets;

namespace Client
{
	public partial class mainWindow : System.Windows.Forms.Form
	{
		/// <summary>
		/// Shared receive buffer; each BeginReceive asks for at most 255 bytes into it, and
		/// receiveCallback decodes only the count EndReceive reports.
		/// </summary>
		byte[] buffer = new Byte[256];
		private System.Windows.Forms.CheckBox cb_Output0;
		private System.Windows.Forms.CheckBox cb_Output1;
		private System.Windows.Forms.CheckBox cb_Input0;
		private System.Windows.Forms.CheckBox cb_Input1;
		private System.Windows.Forms.CheckBox cb_Polling_Counter;
		private System.Windows.Forms.CheckBox cb_Polling_Outputs;
		private System.Windows.Forms.CheckBox cb_Polling_Inputs;
		private System.Windows.Forms.Button bt_Readall_Outputs;
		private System.Windows.Forms.Button bt_Readall_Inputs;
		private System.Windows.Forms.Button bt_Clear_Counter0;
		private System.Windows.Forms.Button bt_Clear_Counter1;
		private System.Windows.Forms.Button bt_Clearall_Counter;
		private System.Windows.Forms.Button bt_Read_Counter0;
		private System.Windows.Forms.Button bt_Read_Counter1;
		private System.Windows.Forms.Button bt_Readall_Counter;
		private System.Windows.Forms.Label lb_Counter0;
		private System.Windows.Forms.Label lb_Counter1;
		private System.Windows.Forms.Label lb_Intervall;
		private System.Windows.Forms.TextBox tb_Counter0;
		private System.Windows.Forms.TextBox tb_Counter1;
		private System.Windows.Forms.TextBox tb_Intervall;
		private System.Windows.Forms.Button bt_Connect;
		private System.Windows.Forms.Button bt_Disconnect;
		private System.Windows.Forms.TextBox tb_Password;
		private System.Windows.Forms.TextBox tb_Port;
		private System.Windows.Forms.TextBox tb_IP;
		private System.Windows.Forms.GroupBox gb_ioControlBox;
		private System.Windows.Forms.GroupBox gb_conControlBox;
		private System.Windows.Forms.StatusBar statusBar;
		private Socket client;
		/// <summary>
		/// Text of the latest reply, reset before each EndReceive so a failed read leaves it empty
		/// and nothing is parsed.
		/// </summary>
		private string rcv;
		/// <summary>
		/// Polling period in milliseconds copied into each new timer; set to 1000 on connect and
		/// replaced by any positive value typed into tb_Intervall.
		/// </summary>
		private int intervall;
		private System.Windows.Forms.Timer counter;
		private System.Windows.Forms.Timer outputs;
		private System.Windows.Forms.Timer inputs;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public mainWindow()
		{
			InitializeComponent();
			// The I/O group and Disconnect stay disabled until a connect succeeds; input
			// checkboxes and counter boxes are disabled because only replies write them.
			gb_ioControlBox.Enabled              = false;
			bt_Disconnect.Enabled                = false;
			cb_Input0.Enabled                    = false;
			cb_Input1.Enabled                    = false;
			tb_Counter0.Enabled                  = false;
			tb_Counter1.Enabled                  = false;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.gb_ioControlBox = new System.Windows.Forms.GroupBox();
			this.lb_Intervall = new System.Windows.Forms.Label();
			this.lb_Counter1 = new System.Windows.Forms.Label();
			this.lb_Counter0 = new System.Windows.Forms.Label();
			this.tb_Intervall = new System.Windows.Forms.TextBox();
			this.tb_Counter1 = new System.Windows.Forms.TextBox();
			this.tb_Counter0 = new System.Windows.Forms.TextBox();
			this.bt_Readall_Counter = new System.Windows.Forms.Button();
			this.bt_Read_Counter1 = new System.Windows.Forms.Button();
			this.bt_Read_Counter0 = new System.Windows.Forms.Button();
			this.bt_Clearall_Counter = new System.Windows.Forms.Button();
			this.bt_Clear_Counter1 = new System.Windows.Forms.Button();
			this.bt_Clear_Counter0 = new System.Windows.Forms.Button();
			this.bt_Readall_Inputs = new System.Windows.Forms.Button();
			this.bt_Readall_Outputs = new System.Windows.Forms.Button();
			this.cb_Polling_Counter = new System.Windows.Forms.CheckBox();
			this.cb_Polling_Inputs = new System.Windows.Forms.CheckBox();
			this.cb_Polling_Outputs = new System.Windows.Forms.CheckBox();
			this.cb_Input1 = new System.Windows.Forms.CheckBox();
			this.cb_Input0 = new System.Windows.Forms.CheckBox();
			this.cb_Output1 = new System.Windows.Forms.CheckBox();
			this.cb_Output0 = new System.Windows.Forms.CheckBox();
			this.gb_conControlBox = new System.Windows.Forms.GroupBox();
			this.tb_IP = new System.Windows.Forms.TextBox();
			this.tb_Port = new System.Windows.Forms.TextBox();
			this.tb_Password = new System.Windows.Forms.TextBox();
			this.bt_Disconnect = new System.Windows.Forms.Button();
			this.bt_Connect = new System.Windows.Forms.Button();
			this.statusBar = new System.Windows.Forms.StatusBar();
			this.gb_ioControlBox.SuspendLayout();
			this.gb_conControlBox.SuspendLayout();
			this.SuspendLayout();
			// 
			// gb_ioControlBox
			// 
			this.gb_ioControlBox.Controls.Add(this.lb_Intervall);
			this.gb_ioControlBox.Controls.Add(this.lb_Counter1);
			this.gb_ioControlBox.Controls.Add(this.lb_Counter0);
			this.gb_ioControlBox.Controls.Add(this.tb_Intervall);
			this.gb_ioControlBox.Controls.Add(this.tb_Counter1);
			this.gb_ioControlBox.Controls.Add(this.tb_Counter0);
			this.gb_ioControlBox.Controls.Add(this.bt_Readall_Counter);
			this.gb_ioControlBox.Controls.Add(this.bt_Read_Counter1);
			this.gb_ioControlBox.Controls.Add(this.bt_Read_Counter0);
			this.gb_ioControlBox.Controls.Add(this.bt_Clearall_Counter);
			this.gb_ioControlBox.Controls.Add(this.bt_Clear_Counter1);
			this.gb_ioControlBox.Controls.Add(this.bt_Clear_Counter0);
			this.gb_ioControlBox.Controls.Add(this.bt_Readall_Inputs);
			this.gb_ioControlBox.Controls.Add(this.bt_Readall_Outputs);
			this.gb_ioControlBox.Controls.Add(this.cb_Polling_Counter);
			this.gb_ioControlBox.Controls.Add(this.cb_Polling_Inputs);
			this.gb_ioControlBox.Controls.Add(this.cb_Polling_Outputs);
			this.gb_ioControlBox.Controls.Add(this.cb_Input1);
			this.gb_ioControlBox.Controls.Add(this.cb_Input0);
			this.gb_ioControlBox.Controls.Add(this.cb_Output1);
			this.gb_ioControlBox.Controls.Add(this.cb_Output0);
			this.gb_ioControlBox.Location = new System.Drawing.Point(8, 8);
			this.gb_ioControlBox.Name = "gb_ioControlBox";
			this.gb_ioControlBox.Size = new System.Drawing.Size(432, 160);
			this.gb_ioControlBox.TabIndex = 1;
			this.gb_ioControlBox.TabStop = false;
			this.gb_ioControlBox.Text = "Input/Output Control";
			// 
			// lb_Intervall
			// 
			this.lb_Intervall.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lb_Intervall.Location = new System.Drawing.Point(176, 120);
			this.lb_Intervall.Name = "lb_Intervall";
			this.lb_Intervall.Size = new System.Drawing.Size(64, 24);
			this.lb_Intervall.TabIndex = 21;
			this.lb_Intervall.Text = "Intervall";
			// 
			// lb_Counter1
			// 
			this.lb_Counter1.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lb_Counter1.Location = new System.Drawing.Point(168, 56);
			this.lb_Counter1.Name = "lb_Counter1";
			this.lb_Counter1.Size = new System.Drawing.Size(64, 24);
			this.lb_Counter1.TabIndex = 20;
			this.lb_Counter1.Text = "Counter 1";
			// 
			// lb_Counter0
			// 
			this.lb_Counter0.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.lb_Counter0.Location = new System.Drawing.Point(168, 24);
			this.lb_Counter0.Name = "lb_Counter0";
			this.lb_Counter0.Size = new System.Drawing.Size(64, 24);
			this.lb_Counter0.TabIndex = 19;
			this.lb_Counter0.Text = "Counter 0";
			// 
			// tb_Intervall
			// 
			this.tb_Intervall.Location = new System.Drawing.Point(240, 120);
			this.tb_Intervall.Name = "tb_Intervall";
			this.tb_Intervall.Size = new System.Drawing.Size(48, 20);
			this.tb_Intervall.TabIndex = 18;
			this.tb_Intervall.Text = "1000";
			this.tb_Intervall.TextChanged += new System.EventHandler(this.tb_Intervall_TextChanged);
			// 
			// tb_Counter1
			// 
			this.tb_Counter1.Location = new System.Drawing.Point(240, 56);
			this.tb_Counter1.Name = "tb_Counter1";
			this.tb_Counter1.Size = new System.Drawing.Size(48, 20);
			this.tb_Counter1.TabIndex = 17;
			this.tb_Counter1.Text = "0";

			// 
			// tb_Counter0
			// 
			this.tb_Counter0.Location = new System.Drawing.Point(240, 24);
			this.tb_Counter0.Name = "tb_Counter0";
			this.tb_Counter0.Size = new System.Drawing.Size(48, 20);
			this.tb_Counter0.TabIndex = 16;
			this.tb_Counter0.Text = "0";

			// 
			// bt_Readall_Counter
			// 
			this.bt_Readall_Counter.Location = new System.Drawing.Point(304, 88);
			this.bt_Readall_Counter.Name = "bt_Readall_Counter";
			this.bt_Readall_Counter.Size = new System.Drawing.Size(56, 23);
			this.bt_Readall_Counter.TabIndex = 14;
			this.bt_Readall_Counter.Text = "Read all";
			this.bt_Readall_Counter.Click += new System.EventHandler(this.bt_Readall_Counter_Click);
			// 
			// bt_Read_Counter1
			// 
			this.bt_Read_Counter1.Location = new System.Drawing.Point(304, 56);
			this.bt_Read_Counter1.Name = "bt_Read_Counter1";
			this.bt_Read_Counter1.Size = new System.Drawing.Size(56, 23);
			this.bt_Read_Counter1.TabIndex = 13;
			this.bt_Read_Counter1.Text = "Read";
			this.bt_Read_Counter1.Click += new System.EventHandler(this.bt_Read_Counter1_Click);
			// 
			// bt_Read_Counter0
			// 
			this.bt_Read_Counter0.Location = new System.Drawing.Point(304, 24);
			this.bt_Read_Counter0.Name = "bt_Read_Counter0";
			this.bt_Read_Counter0.Size = new System.Drawing.Size(56, 23);
			this.bt_Read_Counter0.TabIndex = 12;
			this.bt_Read_Counter0.Text = "Read";
			this.bt_Read_Counter0.Click += new System.EventHandler(this.bt_Read_Counter0_Click);
			// 
			// bt_Clearall_Counter
			// 
			this.bt_Clearall_Counter.Location = new System.Drawing.Point(368, 88);
			this.bt_Clearall_Counter.Name = "bt_Clearall_Counter";
			this.bt_Clearall_Counter.Size = new System.Drawing.Size(56, 23);
			this.bt_Clearall_Counter.TabIndex = 11;
			this.bt_Clearall_Counter.Text = "Clear all";
			this.bt_Clearall_Counter.Click += new System.EventHandler(this.bt_Clearall_Counter_Click);
			// 
			// bt_Clear_Counter1
			// 
			this.bt_Clear_Counter1.Location = new System.Drawing.Point(368, 56);
			this.bt_Clear_Counter1.Name = "bt_Clear_Counter1";
			this.bt_Clear_Counter1.Size = new System.Drawing.Size(56, 23);
			this.bt_Clear_Counter1.TabIndex = 10;
			this.bt_Clear_Counter1.Text = "Clear";
			this.bt_Clear_Counter1.Click += new System.EventHandler(this.bt_Clear_Counter1_Click);
			// 
			// bt_Clear_Counter0
			// 
			this.bt_Clear_Counter0.Location = new System.Drawing.Point(368, 24);
			this.bt_Clear_Counter0.Name = "bt_Clear_Counter0";
			this.bt_Clear_Counter0.Size = new System.Drawing.Size(56, 23);
			this.bt_Clear_Counter0.TabIndex = 9;
			this.bt_Clear_Counter0.Text = "Clear";
			this.bt_Clear_Counter0.Click += new System.EventHandler(this.bt_Clear_Counter0_Click);
			// 
			// bt_Readall_Inputs
			// 
			this.bt_Readall_Inputs.Location = new System.Drawing.Point(104, 80);
			this.bt_Readall_Inputs.Name = "bt_Readall_Inputs";
			this.bt_Readall_Inputs.TabIndex = 8;
			this.bt_Readall_Inputs.Text = "Read all";
			this.bt_Readall_Inputs.Click += new System.EventHandler(this.bt_Readall_Inputs_Click);
			// 
			// bt_Readall_Outputs
			// 
			this.bt_Readall_Outputs.Location = new System.Drawing.Point(16, 80);
			this.bt_Readall_Outputs.Name = "bt_Readall_Outputs";
			this.bt_Readall_Outputs.TabIndex = 7;
			this.bt_Readall_Outputs.Text = "Read all";
			this.bt_Readall_Outputs.Click += new System.EventHandler(this.bt_Readall_Outputs_Click);
			// 
			// cb_Polling_Counter
			// 
			this.cb_Polling_Counter.Location = new System.Drawing.Point(296, 120);
			this.cb_Polling_Counter.Name = "cb_Polling_Counter";
			this.cb_Polling_Counter.Size = new System.Drawing.Size(64, 24);
			this.cb_Polling_Counter.TabIndex = 6;
			this.cb_Polling_Counter.Text = "Polling";
			this.cb_Polling_Counter.CheckedChanged += new System.EventHandler(this.cb_Polling_Counter_CheckedChanged);
			// 
			// cb_Polling_Inputs
			// 
			this.cb_Polling_Inputs.Location = new System.Drawing.Point(104, 120);
			this.cb_Polling_Inputs.Name = "cb_Polling_Inputs";
			this.cb_Polling_Inputs.Size = new System.Drawing.Size(80, 24);
			this.cb_Polling_Inputs.TabIndex = 5;
			this.cb_Polling_Inputs.Text = "Polling";
			this.cb_Polling_Inputs.CheckedChanged += new System.EventHandler(this.cb_Polling_Inputs_CheckedChanged);
			// 
			// cb_Polling_Outputs
			// 
			this.cb_Polling_Outputs.Location = new System.Drawing.Point(16, 120);
			this.cb_Polling_Outputs.Name = "cb_Polling_Outputs";
			this.cb_Polling_Outputs.Size = new System.Drawing.Size(80, 24);
			this.cb_Polling_Outputs.TabIndex = 4;
			this.cb_Polling_Outputs.Text = "Polling";
			this.cb_Polling_Outputs.CheckedChanged += new System.EventHandler(this.cb_Polling_Outputs_CheckedChanged);
			// 
			// cb_Input1
			// 
			this.cb_Input1.Location = new System.Drawing.Point(104, 48);
			this.cb_Input1.Name = "cb_Input1";
			this.cb_Input1.Size = new System.Drawing.Size(80, 24);
			this.cb_Input1.TabIndex = 3;
			this.cb_Input1.Text = "Input 1";
			// 
			// cb_Input0
			// 
			this.cb_Input0.Location = new System.Drawing.Point(104, 24);
			this.cb_Input0.Name = "cb_Input0";
			this.cb_Input0.Size = new System.Drawing.Size(80, 24);
			this.cb_Input0.TabIndex = 2;
			this.cb_Input0.Text = "Input 0";
			// 
			// cb_Output1
			// 
			this.cb_Output1.Location = new System.Drawing.Point(16, 48);
			this.cb_Output1.Name = "cb_Output1";
			this.cb_Output1.Size = new System.Drawing.Size(80, 24);
			this.cb_Output1.TabIndex = 1;
			this.cb_Output1.Text = "Output 1";
			this.cb_Output1.CheckedChanged += new System.EventHandler(this.cb_Output1_CheckedChanged);
			// 
			// cb_Output0
			// 
			this.cb_Output0.Location = new System.Drawing.Point(16, 24);
			this.cb_Output0.Name = "cb_Output0";
			this.cb_Output0.Size = new System.Drawing.Size(80, 24);
			this.cb_Output0.TabIndex = 0;
			this.cb_Output0.Text = "Output 0";
			this.cb_Output0.CheckedChanged += new System.EventHandler(this.cb_Output0_CheckedChanged);
			// 
			// gb_conControlBox
			// 
			this.gb_conControlBox.Controls.Add(this.tb_IP);
			this.gb_conControlBox.Controls.Add(this.tb_Port);
			this.gb_conControlBox.Controls.Add(this.tb_Password);
			this.gb_conControlBox.Controls.Add(this.bt_Disconnect);
			this.gb_conControlBox.Controls.Add(this.bt_Connect);
			this.gb_conControlBox.Location = new System.Drawing.Point(8, 168);
			this.gb_conControlBox.Name = "gb_conControlBox";
			this.gb_conControlBox.Size = new System.Drawing.Size(432, 80);
			this.gb_conControlBox.TabIndex = 2;
			this.gb_conControlBox.TabStop = false;
			this.gb_conControlBox.Text = "Connection Control";
			// 
			// tb_IP
			// 
			this.tb_IP.Location = new System.Drawing.Point(16, 48);
			this.tb_IP.Name = "tb_IP";
			this.tb_IP.Size = new System.Drawing.Size(136, 20);
			this.tb_IP.TabIndex = 21;
			this.tb_IP.Text = "";
			// 
			// tb_Port
			// 
			this.tb_Port.Location = new System.Drawing.Point(160, 48);
			this.tb_Port.Name = "tb_Port";
			this.tb_Port.Size = new System.Drawing.Size(64, 20);
			this.tb_Port.TabIndex = 20;
			this.tb_Port.Text = "0";
			// 
			// tb_Password
			// 
			this.tb_Password.Location = new System.Drawing.Point(232, 48);
			this.tb_Password.Name = "tb_Password";
			this.tb_Password.Size = new System.Drawing.Size(88, 20);
			this.tb_Password.TabIndex = 19;
			this.tb_Password.Text = "";
			// 
			// bt_Disconnect
			// 
			this.bt_Disconnect.Location = new System.Drawing.Point(336, 48);
			this.bt_Disconnect.Name = "bt_Disconnect";
			this.bt_Disconnect.Size = new System.Drawing.Size(88, 23);
			this.bt_Disconnect.TabIndex = 14;
			this.bt_Disconnect.Text = "Disconnect";
			this.bt_Disconnect.Click += new System.EventHandler(this.bt_Disconnect_Click);
			// 
			// bt_Connect
			// 
			this.bt_Connect.Location = new System.Drawing.Point(336, 16);
			this.bt_Connect.Name = "bt_Connect";
			this.bt_Connect.Size = new System.Drawing.Size(88, 23);
			this.bt_Connect.TabIndex = 13;
			this.bt_Connect.Text = "Connect";
			this.bt_Connect.Click += new System.EventHandler(this.bt_Connect_Click);
			// 
			// statusBar
			// 
			this.statusBar.Font = new System.Drawing.Font("Times New Roman", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.statusBar.Location = new System.Drawing.Point(0, 253);
			this.statusBar.Name = "statusBar";
			this.statusBar.Size = new System.Drawing.Size(448, 16);
			this.statusBar.TabIndex = 3;
			this.statusBar.Text = "Disconnected";
			// 
			// mainWindow
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(448, 269);
			this.Controls.Add(this.statusBar);
			this.Controls.Add(this.gb_ioControlBox);
			this.Controls.Add(this.gb_conControlBox);
			this.Name = "mainWindow";
			this.Text = "WebIOClient";
			this.gb_ioControlBox.ResumeLayout(false);
			this.gb_conControlBox.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new mainWindow());
		}

		/// <summary>
		/// Encodes the request as ASCII and starts an asynchronous send on the current socket, so
		/// client must already be set; sendCallback completes it.
		/// </summary>
		private void send(string data)
		{
			byte[] byteData = System.Text.Encoding.ASCII.GetBytes(data);
			client.BeginSend(byteData,0,byteData.Length,0,new AsyncCallback(sendCallback),client);
		}

		private void sendCallback(IAsyncResult ar)
		{
			// Socket callbacks can run off the UI thread, so the call is re-posted through Invoke
			// before any control is touched.
			if (InvokeRequired)
			{
				Invoke(new AsyncCallback(sendCallback), ar);
				return;
			}
			try
			{
				Socket handler = (Socket) ar.AsyncState;
				handler.EndSend(ar);
			}
			catch(Exception)
			{
				statusBar.Text = "Error by sending";
			}
		}

		private void receiveCallback(IAsyncResult ar)
		{
			if (InvokeRequired)
			{
				Invoke(new AsyncCallback(receiveCallback), ar);
				return;
			}
			int bytesRead;
			try
			{
				rcv = string.Empty;
				bytesRead = client.EndReceive(ar);
				rcv = System.Text.Encoding.ASCII.GetString(buffer,0,bytesRead);
				// rcv already holds a decoded copy, so the next read can reuse buffer; arming it
				// before parsing keeps the loop running even if parsing throws.
				client.BeginReceive(buffer,0,255,SocketFlags.None, new AsyncCallback(receiveCallback), client);
			}
			catch(Exception)
			{
				bytesRead = 0;
			}	
			// A zero-byte read means the peer closed or EndReceive threw; checking Connected stops
			// a late callback after disconnect from closing again.
			if (bytesRead ==0 && client.Connected)
				{
					disconnect();
					return;
				}
           
			if(!string.IsNullOrEmpty(rcv))
			{
				// A reply too short or not hex for its kind is dropped.
				try
				{
					if (rcv[0]=='o')
					{
						// The hex digit at index 7 is a bit mask: bit 0 sets Output 0 and bit 1
						// sets Output 1, so "3" checks both and "2" only Output 1. A changed
						// Checked value fires the CheckedChanged handler, which sends an
						// outputaccess request.
						int tmp = int.Parse(rcv.Substring(7,1),System.Globalization.NumberStyles.HexNumber);

						if ((tmp&0x01) == 1)
							cb_Output0.Checked = true;
						else
							cb_Output0.Checked = false;

						if ((tmp&0x02) == 2)
							cb_Output1.Checked = true;
						else
							cb_Output1.Checked = false;
					}

					if (rcv[0]=='i')
					{
						// Same mask as for outputs, but input replies carry the digit at index 6.
						int tmp = int.Parse(rcv.Substring(6,1),System.Globalization.NumberStyles.HexNumber);

						if ((tmp&0x01) == 1)
							cb_Input0.Checked = true;
						else
							cb_Input0.Checked = false;

						if ((tmp&0x02) == 2)
							cb_Input1.Checked = true;
						else
							cb_Input1.Checked = false;
					}

					if (rcv[0]=='c')
					{
						// The counter number sits at index 7 and its value starts at index 9; a
						// ';' at index 7 marks the combined reply, whose text from index 8 goes to
						// readAndClearCounter.
						if (rcv[7] == '0')
							tb_Counter0.Text = rcv.Substring(9);
						if (rcv[7] == '1')
							tb_Counter1.Text = rcv.Substring(9);
						if (rcv[7] == ';')
							readAndClearCounter(rcv.Substring(8));

					}
				}
				catch(Exception)
				{
				}
			}
		}

		/// <summary>
		/// One Tick handler serves all three timers and picks the request by comparing sender;
		/// ticks while disconnected send nothing.
		/// </summary>
		private void timer_handler(object sender, EventArgs e)
		{
			if (!client.Connected)
				return;
			if (sender == counter)
				bt_Readall_Counter_Click(sender,e);
			if (sender == outputs)
				bt_Readall_Outputs_Click(sender,e);
			if (sender == inputs)
				bt_Readall_Inputs_Click(sender,e);
		}

		private void connectCallback(IAsyncResult ar)
		{
			if (InvokeRequired)
			{
				Invoke(new AsyncCallback(connectCallback), ar);
				return;
			}
			try
			{
				// The socket comes back through AsyncState and replaces client.
				client = (Socket) ar.AsyncState;
				client.EndConnect(ar);
				statusBar.Text = "Connected!";

				gb_ioControlBox.Enabled = true;
				bt_Disconnect.Enabled = true;
				bt_Connect.Enabled = false;
				// Polling resets to 1000 ms on every connect, whatever tb_Intervall shows.
				intervall = 1000;
				client.BeginReceive(buffer,0,255,SocketFlags.None,new AsyncCallback(receiveCallback),client);
			}
			catch(Exception)
			{
				// disconnect closes the socket and resets the controls, then this message replaces
				// its "Disconnected!" text.
				disconnect();
				statusBar.Text = "Error by connecting!";
			}
		}
		private void bt_Connect_Click(object sender, System.EventArgs e) 
		{
			try
			{
				// Empty fields are reported here; an address IPAddress.Parse rejects, a
				// non-numeric port or one outside the valid range throws into the catch.
				if((tb_IP.Text != "")&&(tb_Port.Text != ""))
				{
					IPEndPoint serverAdress = new IPEndPoint(IPAddress.Parse(tb_IP.Text),int.Parse(tb_Port.Text));
					client = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
					client.BeginConnect(serverAdress, new AsyncCallback(connectCallback), client);
				}
				else
				{
					statusBar.Text = "IP and Port needed!";
				}
			}
			catch(Exception)
			{
				statusBar.Text = "Connection not possible!";
			}
			
		}

		private void disconnect()
		{
			try
			{
				// Shutdown is attempted only while connected; Close runs either way, and if
				// anything throws the controls keep their current state.
				if (client.Connected)
					client.Shutdown(SocketShutdown.Both);
				client.Close();

				statusBar.Text = "Disconnected!";

				gb_ioControlBox.Enabled = false;
				bt_Disconnect.Enabled = false;
				bt_Connect.Enabled = true;
			}
			catch(Exception)
			{
				statusBar.Text = "Not able to disconnect!";
			}	
		}
		private void bt_Disconnect_Click(object sender, EventArgs e)
		{
			disconnect();
		}

		private void cb_Output0_CheckedChanged(object sender, System.EventArgs e) 
		{
			if (cb_Output0.Checked)
			{
				// The ON/OFF state follows the checkbox, so this also fires when an output reply
				// changes it.
				send("GET /outputaccess0"+"?PW="+tb_Password.Text+"&State=ON&");
			}
			else
			{
				send("GET /outputaccess0"+"?PW="+tb_Password.Text+"&State=OFF&");
			}
	
		}
		private void cb_Output1_CheckedChanged(object sender, System.EventArgs e) 
		{
			if (cb_Output1.Checked)
			{
				send("GET /outputaccess1"+"?PW="+tb_Password.Text+"&State=ON&");
			}
			else
			{
				send("GET /outputaccess1"+"?PW="+tb_Password.Text+"&State=OFF&");
			}
			
	
		}
		/// <summary>
		/// Read requests only send; the answer is handled when receiveCallback parses it.
		/// </summary>
		private void bt_Readall_Outputs_Click(object sender, EventArgs e)
		{
			send("GET /output"+"?PW="+tb_Password.Text+"&");
		}

		private void bt_Readall_Inputs_Click(object sender, EventArgs e)
		{
			send("GET /input"+"?PW="+tb_Password.Text+"&");
		}

		private void bt_Read_Counter0_Click(object sender, EventArgs e)
		{
			send("GET /counter0"+"?PW="+tb_Password.Text+"&");
		}

		private void bt_Read_Counter1_Click(object sender, EventArgs e)
		{
			send("GET /counter1"+"?PW="+tb_Password.Text+"&");
		}
		
		private void bt_Readall_Counter_Click(object sender, EventArgs e)
		{
			send("GET /counter"+"?PW="+tb_Password.Text+"&");
		}

		/// <summary>
		/// Clear requests carry the same password query as the reads.
		/// </summary>
		private void bt_Clear_Counter0_Click(object sender, EventArgs e)
		{
			send("GET /counterclear0"+"?PW="+tb_Password.Text+"&");
		}

		private void bt_Clear_Counter1_Click(object sender, EventArgs e)
		{
			send("GET /counterclear1"+"?PW="+tb_Password.Text+"&");
		}
		
		private void bt_Clearall_Counter_Click(object sender, EventArgs e)
		{
			send("GET /counterclear"+"?PW="+tb_Password.Text+"&");
		}

		private void cb_Polling_Counter_CheckedChanged(object sender, EventArgs e)
		{
			// Each check creates a new timer with the current intervall, and unchecking stops only
			// the latest one; a later interval change affects only timers created afterwards.
			if (cb_Polling_Counter.Checked)		
			{
				counter = new Timer();
				counter.Interval = intervall;
				counter.Start();
				counter.Tick += new EventHandler(timer_handler);
			}
			else
				counter.Stop();
		}

		private void cb_Polling_Outputs_CheckedChanged(object sender, EventArgs e)
		{
			if (cb_Polling_Outputs.Checked)		
			{
				outputs = new Timer();
				outputs.Interval = intervall;
				outputs.Start();
				outputs.Tick += new EventHandler(timer_handler);
			}
			else
				outputs.Stop();
		}

		private void cb_Polling_Inputs_CheckedChanged(object sender, EventArgs e)
		{
			if (cb_Polling_Inputs.Checked)		
			{
				inputs = new Timer();
				inputs.Interval = intervall;
				inputs.Start();
				inputs.Tick += new EventHandler(timer_handler);
			}
			else
				inputs.Stop();
		}

		private void tb_Intervall_TextChanged(object sender, EventArgs e)
		{
			try
			{
				// Convert.ToInt32 throws on empty or non-numeric text, which the catch reports;
				// zero or negative keeps the old value, while "250" sets 250 ms.
				if (System.Convert.ToInt32(tb_Intervall.Text)>0)
				{
					intervall = System.Convert.ToInt32(tb_Intervall.Text);
					statusBar.Text = ("New range: "+intervall.ToString()+" ms!");
				}
				else
				{
					statusBar.Text = "Only positiv Integer allowed!";
				}
			}
			catch(Exception)
			{
				statusBar.Text = "Only positiv Integer allowed!";
			}
		}
	}
}
