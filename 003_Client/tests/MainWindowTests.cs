using System;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Client
{
	/// <summary>
	/// The jobs of mainWindow through its own controls, against the device stand-in. 003 and 004
	/// share this file; each adds its port, texts and interval setting in MainWindowTests.Own.cs.
	/// </summary>
	public partial class MainWindowTests : IDisposable
	{
		readonly IODevice device = new IODevice("pw");
		readonly mainWindow form = new mainWindow();
		readonly int port;

		public MainWindowTests()
		{
			// A control changed off the form's thread then throws.
			Control.CheckForIllegalCrossThreadCalls = true;
			port = device.Start(DevicePort);
			form.Show();
			Field<TextBox>("tb_IP").Text = "127.0.0.1";
			Field<TextBox>("tb_Port").Text = port.ToString();
			Field<TextBox>("tb_Password").Text = "pw";
		}

		public void Dispose()
		{
			// A polling timer runs on after the form closes until its box is unchecked.
			foreach (string polling in new[] { "cb_Polling_Counter", "cb_Polling_Outputs", "cb_Polling_Inputs" })
				Box(polling).Checked = false;
			if (Field<Button>("bt_Disconnect").Enabled)
				Click("bt_Disconnect");
			// A user's pause, in which the link's last callback runs before the form closes.
			WaitFor(() => true);
			form.Close();
			device.Stop();
		}

		T Field<T>(string name)
		{
			return (T)typeof(mainWindow).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
		}

		CheckBox Box(string name) { return Field<CheckBox>(name); }

		string Text(string name) { return Field<Control>(name).Text; }

		void Click(string button) { Field<Button>(button).PerformClick(); }

		// Pumps the form's messages until the condition holds or five seconds have passed, then
		// for a user's pause before the next step, in which answers and callbacks still on their
		// way reach the form.
		static bool WaitFor(Func<bool> condition)
		{
			DateTime until = DateTime.Now.AddSeconds(5);
			bool held = false;
			while (DateTime.Now < until)
			{
				if (!held && (held = condition()))
					until = DateTime.Now.AddMilliseconds(250);
				Application.DoEvents();
				System.Threading.Thread.Sleep(10);
			}
			return condition();
		}

		// Sends one request to the device as a second client, and waits for its answer.
		void Request(string request)
		{
			using (var client = new TcpClient("127.0.0.1", port))
			{
				client.GetStream().Write(Encoding.ASCII.GetBytes(request), 0, request.Length);
				client.GetStream().Read(new byte[64], 0, 64);
			}
		}

		void Connect()
		{
			Click("bt_Connect");
			Assert.True(WaitFor(() => Field<Socket>("client").Connected && Field<Button>("bt_Disconnect").Enabled));
		}

		bool Unconnected()
		{
			return Field<Button>("bt_Connect").Enabled && !Field<Button>("bt_Disconnect").Enabled && !Field<GroupBox>("gb_ioControlBox").Enabled;
		}

		bool Shows(long count0, long count1)
		{
			return WaitFor(() => Text("tb_Counter0") == count0.ToString() && Text("tb_Counter1") == count1.ToString());
		}

		// Sets an output box and waits until the device and the form's last reply agree.
		void Switch(string box, bool on, int outputs)
		{
			Box(box).Checked = on;
			Assert.True(WaitFor(() => device.Outputs == outputs && Field<string>("rcv") == "output;" + outputs));
		}

		[Fact]
		public void ConnectsAndDisconnects()
		{
			Field<TextBox>("tb_IP").Text = "";
			Click("bt_Connect");
			Assert.Equal("IP and Port needed!", Text("statusBar"));
			Assert.True(Unconnected());
			Field<TextBox>("tb_IP").Text = "localhost";
			Click("bt_Connect");
			Assert.Equal("Connection not possible!", Text("statusBar"));
			Assert.True(Unconnected());

			Field<TextBox>("tb_IP").Text = "127.0.0.1";
			Connect();
			Assert.True(Field<GroupBox>("gb_ioControlBox").Enabled);
			Assert.Equal(ConnectedText, Text("statusBar"));
			Click("bt_Disconnect");
			Assert.True(WaitFor(Unconnected));
			Assert.Equal(ClosedText, Text("statusBar"));

			Connect();
			device.DropClients();
			Assert.True(WaitFor(Unconnected));
			Assert.Equal(ClosedText, Text("statusBar"));
		}

		[Fact]
		public void ConnectWhereNothingListensSaysSo()
		{
			device.Stop();
			Click("bt_Connect");
			Assert.True(WaitFor(() => Text("statusBar") == "Error by connecting!"));
			Assert.True(Unconnected());
		}

		[Fact]
		public void SwitchesOutputs()
		{
			Connect();
			Switch("cb_Output0", true, 1);
			Switch("cb_Output1", true, 3);
			Switch("cb_Output0", false, 2);
			Assert.True(Box("cb_Output1").Checked);
		}

		[Fact]
		public void ReadsOutputs()
		{
			Connect();
			Request("GET /outputaccess1?PW=pw&State=ON&");
			Click("bt_Readall_Outputs");
			Assert.True(WaitFor(() => Box("cb_Output1").Checked && !Box("cb_Output0").Checked));

			// Two answers that reach the form in one read, from a listener on the device's port.
			Click("bt_Disconnect");
			Assert.True(WaitFor(Unconnected));
			device.Stop();
			var listener = new TcpListener(IPAddress.Loopback, port);
			listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
			listener.Start();
			Connect();
			using (Socket link = listener.AcceptSocket())
			{
				link.Send(Encoding.ASCII.GetBytes("output;1output;1"));
				Assert.True(WaitFor(() => Box("cb_Output0").Checked && !Box("cb_Output1").Checked));
			}
			listener.Stop();
		}

		[Fact]
		public void ReadsInputs()
		{
			Connect();
			foreach (int bits in new[] { 1, 2 })
			{
				device.Inputs = bits;
				Click("bt_Readall_Inputs");
				Assert.True(WaitFor(() => Box("cb_Input0").Checked == ((bits & 1) == 1) && Box("cb_Input1").Checked == ((bits & 2) == 2)));
			}
		}

		[Fact]
		public void ReadsCounters()
		{
			Connect();
			foreach (int bits in new[] { 1, 0, 1, 3 })
				device.Inputs = bits;
			Click("bt_Read_Counter0");
			Assert.True(Shows(2, 0));
			Click("bt_Read_Counter1");
			Assert.True(Shows(2, 1));
			device.Inputs = 0;
			device.Inputs = 3;
			Click("bt_Readall_Counter");
			Assert.True(Shows(3, 2));
		}

		[Fact]
		public void ClearsCounters()
		{
			Connect();
			device.Inputs = 3;
			Click("bt_Readall_Counter");
			Assert.True(Shows(1, 1));
			Click("bt_Clear_Counter0");
			Assert.True(Shows(0, 1));
			Assert.Equal(0, device.Counter(0));
			Click("bt_Clear_Counter1");
			Assert.True(Shows(0, 0));
			Assert.Equal(0, device.Counter(1));

			device.Inputs = 0;
			device.Inputs = 3;
			Click("bt_Readall_Counter");
			Assert.True(Shows(1, 1));
			Click("bt_Clearall_Counter");
			Assert.True(Shows(0, 0));
			Assert.Equal(0, device.Counter(0) + device.Counter(1));
		}

		[Fact]
		public void PollsAtTheIntervalSet()
		{
			Connect();
			SetInterval("50");
			Box("cb_Polling_Inputs").Checked = true;
			Assert.Equal(50, Field<Timer>("inputs").Interval);
			device.Inputs = 3;
			Assert.True(WaitFor(() => Box("cb_Input0").Checked && Box("cb_Input1").Checked));
			Box("cb_Polling_Inputs").Checked = false;

			Box("cb_Polling_Outputs").Checked = true;
			Request("GET /outputaccess0?PW=pw&State=ON&");
			Assert.True(WaitFor(() => Box("cb_Output0").Checked));
			Box("cb_Polling_Outputs").Checked = false;

			Box("cb_Polling_Counter").Checked = true;
			device.Inputs = 0;
			device.Inputs = 1;
			Assert.True(Shows(2, 1));

			// Polls that fall while the link is down send nothing, and go on after a reconnect.
			Click("bt_Disconnect");
			Assert.True(WaitFor(Unconnected));
			Connect();
			device.Inputs = 0;
			device.Inputs = 1;
			Assert.True(Shows(3, 1));
		}

		[Fact]
		public void IntervalTakesOnlyPositiveIntegers()
		{
			Connect();
			SetInterval("0");
			Assert.Equal("Only positiv Integer allowed!", Text("statusBar"));
			SetInterval("50");
			Assert.Equal(NewInterval + "50 ms!", Text("statusBar"));
			SetInterval("x");
			Assert.Equal("Only positiv Integer allowed!", Text("statusBar"));
			Assert.Equal(50, Field<int>("intervall"));
		}
	}
}
