/*
 * A borderless, topmost window centred on the screen that shows the program name and a loading
 * note. Calling fade() starts a 40 ms timer that lowers the opacity step by step and closes the
 * window at the end.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace BeamWare2
{
	/// <summary>
	/// The window shown while the main window starts: the program's name and version. fade() lets
	/// it fade out and close.
	/// </summary>
	public class FormSplash : Form
	{
		private Timer timerFade = new Timer();

		public FormSplash()
		{
			FormBorderStyle = FormBorderStyle.None;
			StartPosition = FormStartPosition.CenterScreen;
			ShowInTaskbar = false;
			TopMost = true;
			BackColor = Color.White;
			Size = new Size(400, 160);
			Label labelName = new Label();
			labelName.Text = FormBeamWare2.PROGRAMMNAMEVERSION + Environment.NewLine + Environment.NewLine + "Loading ...";
			labelName.Font = new Font("Microsoft Sans Serif", 16F, FontStyle.Bold, GraphicsUnit.Pixel);
			labelName.TextAlign = ContentAlignment.MiddleCenter;
			labelName.BorderStyle = BorderStyle.FixedSingle;
			labelName.Dock = DockStyle.Fill;
			Controls.Add(labelName);
			timerFade.Interval = 40;
			timerFade.Tick += new EventHandler(timerFade_Tick);
		}

		public void fade()
		{
			timerFade.Start();
		}

		private void timerFade_Tick(object sender, EventArgs e)
		{
			// Each tick removes 0.1 opacity; from 1.0 it takes about ten ticks, roughly 400 ms,
			// until the opacity is no longer above 0.1, the timer stops and the form closes.
			if (Opacity > 0.1)
			{
				Opacity -= 0.1;
			}
			else
			{
				timerFade.Stop();
				Close();
			}
		}
	}
}
