using System.Windows.Forms;
using Xunit;

namespace Client
{
	// What 004's mainWindow has of its own: port 80 only, its texts, and the interval taken on Update.
	public partial class MainWindowTests
	{
		const int DevicePort = 80;
		const string ConnectedText = "Verbindung aufgebaut!", ClosedText = "Connection closed!", NewInterval = "Intervall verändert auf ";

		void SetInterval(string milliseconds)
		{
			Field<TextBox>("tb_Intervall").Text = milliseconds;
			Click("bt_Update");
		}

		[Fact]
		public void ConnectsOnPort80Only()
		{
			Field<TextBox>("tb_Port").Text = "8080";
			Click("bt_Connect");
			Assert.Equal("IP and Port needed!", Text("statusBar"));
			Assert.True(Unconnected());
		}
	}
}
