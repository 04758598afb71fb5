using System.Windows.Forms;

namespace Client
{
	// What 003's mainWindow has of its own: any port, its texts, and the interval taken as typed.
	public partial class MainWindowTests
	{
		const int DevicePort = 0;
		const string ConnectedText = "Connected!", ClosedText = "Disconnected!", NewInterval = "New range: ";

		void SetInterval(string milliseconds)
		{
			Field<TextBox>("tb_Intervall").Text = milliseconds;
		}
	}
}
