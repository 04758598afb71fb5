// Stand-in for the network I/O device (two outputs, two inputs, two counters) that the four
// clients drive: it answers their ASCII requests over TCP on 127.0.0.1 and keeps the device's
// state. It is not the device.
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

public class IODevice
{
	readonly string password;
	readonly object state = new object();
	readonly List<Socket> clients = new List<Socket>();
	TcpListener listener;
	int inputs, outputs;
	readonly long[] counters = new long[2];

	public IODevice(string password)
	{
		this.password = password;
	}

	/// <summary>Listens on 127.0.0.1 at the port (0 takes a free one) and returns the port.</summary>
	public int Start(int port)
	{
		listener = new TcpListener(IPAddress.Loopback, port);
		// A fixed port (80 for one client) is taken again at once after a stop.
		listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
		listener.Start();
		new Thread(Accept) { IsBackground = true }.Start();
		return ((IPEndPoint)listener.LocalEndpoint).Port;
	}

	public void Stop()
	{
		listener.Stop();
		DropClients();
	}

	/// <summary>Closes every client's link, as the device does when it goes away.</summary>
	public void DropClients()
	{
		lock (clients)
		{
			foreach (Socket client in clients)
				client.Close();
			clients.Clear();
		}
	}

	/// <summary>Bit 0 is input 0, bit 1 input 1; each rising edge counts on that input's counter.</summary>
	public int Inputs
	{
		get { lock (state) return inputs; }
		set
		{
			lock (state)
			{
				for (int i = 0; i < 2; i++)
					if ((inputs & 1 << i) == 0 && (value & 1 << i) != 0)
						counters[i]++;
				inputs = value & 3;
			}
		}
	}

	public int Outputs
	{
		get { lock (state) return outputs; }
	}

	public long Counter(int index)
	{
		lock (state) return counters[index];
	}

	void Accept()
	{
		try
		{
			while (true)
			{
				Socket client = listener.AcceptSocket();
				lock (clients) clients.Add(client);
				new Thread(() => Serve(client)) { IsBackground = true }.Start();
			}
		}
		catch (SocketException) { }
	}

	void Serve(Socket client)
	{
		byte[] buffer = new byte[512];
		try
		{
			int read;
			while ((read = client.Receive(buffer)) > 0)
			{
				string data = Encoding.ASCII.GetString(buffer, 0, read);
				foreach (string request in data.Split(new[] { "GET " }, StringSplitOptions.RemoveEmptyEntries))
				{
					string answer = Answer(request);
					Console.WriteLine("GET " + request + " -> " + (answer ?? "(no answer)"));
					if (answer != null)
						client.Send(Encoding.ASCII.GetBytes(answer));
				}
			}
		}
		catch (SocketException) { }
		catch (ObjectDisposedException) { }
		lock (clients) clients.Remove(client);
		client.Close();
	}

	/// <summary>Carries out one request such as "/outputaccess0?PW=pw&amp;State=ON&amp;" and returns its answer, or null.</summary>
	string Answer(string request)
	{
		int query = request.IndexOf('?');
		if (!request.StartsWith("/") || query < 0)
			return null;
		string command = request.Substring(1, query - 1);
		var fields = new Dictionary<string, string>();
		foreach (string field in request.Substring(query + 1).Split('&'))
		{
			int equals = field.IndexOf('=');
			if (equals > 0)
				fields[field.Substring(0, equals)] = field.Substring(equals + 1);
		}
		string pw;
		if (!fields.TryGetValue("PW", out pw) || pw != password)
			return null;

		lock (state)
		{
			switch (command)
			{
				case "input":
					return "input;" + inputs.ToString("X");
				case "output":
					return "output;" + outputs.ToString("X");
				case "outputaccess0":
				case "outputaccess1":
					string setting;
					fields.TryGetValue("State", out setting);
					int bit = 1 << (command[12] - '0');
					if (setting == "ON")
						outputs |= bit;
					else if (setting == "OFF")
						outputs &= ~bit;
					else
						return null;
					return "output;" + outputs.ToString("X");
				case "counterclear0":
				case "counterclear1":
					counters[command[12] - '0'] = 0;
					return "counter" + command[12] + ";0";
				case "counter0":
				case "counter1":
					return command + ";" + counters[command[7] - '0'];
				case "counterclear":
					counters[0] = counters[1] = 0;
					return "counter;0;0";
				case "counter":
					return "counter;" + counters[0] + ";" + counters[1];
			}
		}
		return null;
	}

	/// <summary>Usage: IODevice.exe port [password]. Each line typed holds the new input bits (0 to 3).</summary>
	public static void Main(string[] args)
	{
		var device = new IODevice(args.Length > 1 ? args[1] : "");
		int port = device.Start(int.Parse(args[0]));
		Console.WriteLine("I/O device stand-in listening on 127.0.0.1:" + port);
		string line;
		while ((line = Console.ReadLine()) != null)
		{
			int bits;
			if (int.TryParse(line.Trim(), out bits) && bits >= 0 && bits <= 3)
			{
				device.Inputs = bits;
				Console.WriteLine("inputs " + device.Inputs + ", counters " + device.Counter(0) + ";" + device.Counter(1));
			}
			else
				Console.WriteLine("type the input bits, 0 to 3");
		}
	}
}
