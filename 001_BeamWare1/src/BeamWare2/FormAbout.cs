using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace BeamWare2
{
	/// <summary>
	/// Help - About: the program's name, version and build.
	/// </summary>
	public class FormAbout : Form
	{
		public FormAbout()
		{
			Text = "About " + FormBeamWare2.PROGRAMMNAMEVERSION;
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = false;
			MinimizeBox = false;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(360, 150);
			Label labelInfo = new Label();
			labelInfo.SetBounds(12, 12, 336, 90);
			labelInfo.Text = FormBeamWare2.PROGRAMMNAMEVERSION + Environment.NewLine + Environment.NewLine +
				"Build " + Assembly.GetExecutingAssembly().GetName().Version + Environment.NewLine + Environment.NewLine +
				"Design of steered Iconyx column arrays and their setup over the network.";
			Button buttonOK = new Button();
			buttonOK.Text = "OK";
			buttonOK.DialogResult = DialogResult.OK;
			buttonOK.SetBounds(273, 115, 75, 23);
			Controls.Add(labelInfo);
			Controls.Add(buttonOK);
			AcceptButton = buttonOK;
			CancelButton = buttonOK;
		}
	}
}
