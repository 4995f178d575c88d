using System.Windows.Forms;

namespace BeamWare2.NetworkControl
{
	/// <summary>
	/// The list of columns on the network. It is redrawn on every change of the network view, so it
	/// paints double-buffered.
	/// </summary>
	public class ColumnListView : ListView
	{
		public ColumnListView()
		{
			DoubleBuffered = true;
		}
	}
}
