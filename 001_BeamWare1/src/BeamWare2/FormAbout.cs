/*
 * Builds a fixed About dialog from DialogLayout helpers. It shows the program name and version
 * from FormBeamWare2, the executing assembly's version number as the build, and a short
 * description. An OK button returns DialogResult.OK.
 */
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
			DialogLayout.Frame(this, "About " + FormBeamWare2.PROGRAMMNAMEVERSION, 360, 150);
			Label labelInfo = new Label();
			labelInfo.SetBounds(12, 12, 336, 90);
			labelInfo.Text = FormBeamWare2.PROGRAMMNAMEVERSION + Environment.NewLine + Environment.NewLine +
				"Build " + Assembly.GetExecutingAssembly().GetName().Version + Environment.NewLine + Environment.NewLine +
				"Design of steered Iconyx column arrays and their setup over the network.";
			Controls.Add(labelInfo);
			DialogLayout.Closer(this, "OK", DialogResult.OK, 273, 115);
		}
	}
}
