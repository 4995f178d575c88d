using System.Drawing;
using System.Windows.Forms;

namespace CALDATO
{
	/// <summary>
	/// A container (a UserControl, so a docking manager can be based on it) whose background is
	/// transparent: the parent shows through wherever the panel draws nothing itself.
	/// </summary>
	public class TransparentPanel : UserControl
	{
		public TransparentPanel()
		{
			SetStyle(ControlStyles.SupportsTransparentBackColor, true);
			BackColor = Color.Transparent;
		}
	}
}
