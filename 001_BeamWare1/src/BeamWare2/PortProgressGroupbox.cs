using System.Drawing;
using System.Windows.Forms;

namespace BeamWare2
{
	/// <summary>
	/// Progress of the work on one port: a bar and a status line inside a group box titled with the
	/// port's name.
	/// </summary>
	public class PortProgressGroupbox : GroupBox
	{
		private string portname = "";
		private ProgressBar progressBar = new ProgressBar();
		private Label labelState = new Label();

		public PortProgressGroupbox()
		{
			Size = new Size(423, 78);
			progressBar.SetBounds(12, 20, 399, 23);
			labelState.SetBounds(12, 48, 399, 20);
			Controls.Add(progressBar);
			Controls.Add(labelState);
		}

		public string Portname
		{
			get { return portname; }
			set
			{
				portname = value;
				Text = value;
			}
		}

		/// <summary>
		/// A percentage outside 0..100 (the writers report -1 with a new headline) keeps the bar, a
		/// null text keeps the status line.
		/// </summary>
		public void SetState(int percent, string state)
		{
			if (percent >= 0 && percent <= 100)
			{
				progressBar.Value = percent;
			}
			if (state != null)
			{
				labelState.Text = state;
			}
		}

		public void SetFinished(string state)
		{
			progressBar.Value = 100;
			labelState.Text = state;
		}
	}
}
