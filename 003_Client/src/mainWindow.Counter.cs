namespace Client
{
	public partial class mainWindow
	{
		/// <summary>
		/// Shows both values of a "counter;n0;n1" reply, given the part after "counter;".
		/// </summary>
		private void readAndClearCounter(string counters)
		{
			string[] values = counters.Split(';');
			tb_Counter0.Text = values[0];
			tb_Counter1.Text = values[1];
		}
	}
}
