using System.Drawing;
using System.Windows.Forms;

namespace BeamWare2
{
	/// <summary>
	/// The frame and the closing buttons that the program's small dialogs share.
	/// </summary>
	internal static class DialogLayout
	{
		/// <summary>
		/// A fixed dialog of the given client size, centred on its owner.
		/// </summary>
		internal static void Frame(Form dialog, string title, int width, int height)
		{
			dialog.Text = title;
			dialog.FormBorderStyle = FormBorderStyle.FixedDialog;
			dialog.MaximizeBox = false;
			dialog.MinimizeBox = false;
			dialog.ShowInTaskbar = false;
			dialog.StartPosition = FormStartPosition.CenterParent;
			dialog.ClientSize = new Size(width, height);
		}

		/// <summary>
		/// A button that closes the dialog with the result: an OK button answers Enter, a Cancel
		/// button (or the only one) Escape.
		/// </summary>
		internal static Button Closer(Form dialog, string text, DialogResult result, int x, int y)
		{
			Button button = new Button();
			button.Text = text;
			button.DialogResult = result;
			button.SetBounds(x, y, 75, 23);
			dialog.Controls.Add(button);
			if (result == DialogResult.OK)
			{
				dialog.AcceptButton = button;
			}
			if (result == DialogResult.Cancel || dialog.CancelButton == null)
			{
				dialog.CancelButton = button;
			}
			return button;
		}
	}
}
