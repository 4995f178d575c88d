/*
 * Sends a test tone to an array or to a single column. Setting TargetArray or TargetColumn chooses
 * the target and its label. Start and Stop look up the port by the target's COM port name through
 * port(), then call StartTestTone or StopTestTone with the array when one is set, else with the
 * column. toneOn records whether a tone is believed to be running, so closing the window stops it
 * first.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using BeamWare2.Communication;
using BeamWare2.Objects;

namespace BeamWare2
{
	/// <summary>
	/// Test tone on all columns of the TargetArray or on the one TargetColumn, through the port they
	/// are connected to: Start sends the frequency and level, Stop (or closing the window) ends it.
	/// </summary>
	public class FormTestTone : Form
	{
		private RHArray targetArray = null;
		private RHColumnData targetColumn = null;
		/// <summary>
		/// True only after a start reported success and until a stop reports success.
		/// </summary>
		private bool toneOn = false;
		private NumericUpDown numericUpDownFrequency = new NumericUpDown();
		private NumericUpDown numericUpDownLevel = new NumericUpDown();
		private Label labelTarget = new Label();
		private Label labelState = new Label();

		public FormTestTone()
		{
			DialogLayout.Frame(this, "Test Tone", 300, 170);
			labelTarget.SetBounds(12, 9, 276, 20);
			Label labelFrequency = new Label();
			labelFrequency.Text = "Frequency [Hz]:";
			labelFrequency.SetBounds(12, 40, 120, 20);
			numericUpDownFrequency.SetBounds(140, 38, 80, 20);
			numericUpDownFrequency.Minimum = 20;
			// The frequency ranges from 20 to 20000 Hz with a default of 1000.
			numericUpDownFrequency.Maximum = 20000;
			numericUpDownFrequency.Value = 1000;
			Label labelLevel = new Label();
			labelLevel.Text = "Level [dB]:";
			labelLevel.SetBounds(12, 70, 120, 20);
			numericUpDownLevel.SetBounds(140, 68, 80, 20);
			numericUpDownLevel.Minimum = -100;
			// The level ranges from -100 to 0 dB with a default of -20.
			numericUpDownLevel.Maximum = 0;
			numericUpDownLevel.Value = -20;
			labelState.SetBounds(12, 100, 276, 20);
			Button buttonStart = new Button();
			buttonStart.Text = "&Start";
			buttonStart.SetBounds(52, 135, 75, 23);
			buttonStart.Click += new EventHandler(buttonStart_Click);
			Button buttonStop = new Button();
			buttonStop.Text = "S&top";
			buttonStop.SetBounds(133, 135, 75, 23);
			buttonStop.Click += new EventHandler(buttonStop_Click);
			Controls.AddRange(new Control[] { labelTarget, labelFrequency, numericUpDownFrequency, labelLevel, numericUpDownLevel, labelState, buttonStart, buttonStop });
			DialogLayout.Closer(this, "Close", DialogResult.Cancel, 214, 135);
			FormClosing += new FormClosingEventHandler(FormTestTone_FormClosing);
		}

		public RHArray TargetArray
		{
			get { return targetArray; }
			set
			{
				// The value must not be null, since the label reads its description; when both
				// targets are set, the array wins in every call.
				targetArray = value;
				labelTarget.Text = "Array: " + value.DescriptionWithType;
			}
		}

		public RHColumnData TargetColumn
		{
			get { return targetColumn; }
			set
			{
				targetColumn = value;
				labelTarget.Text = "Column: HW-ID " + value.HardwareID + " on " + value.COMPort;
			}
		}

		/// <summary>
		/// The port of the target; null (with a message) when it is on no known port.
		/// </summary>
		private RHCommunicationBase port()
		{
			// The array's port comes from GetCOMPort and the column's from its COMPort; the array
			// is preferred whenever it is set.
			RHCommunicationBase comm = RHPorts.GetByPortname(targetArray != null ? targetArray.GetCOMPort() : targetColumn.COMPort);
			if (comm == null)
			{
				labelState.Text = "The target is connected to no known port.";
			}
			return comm;
		}

		private void buttonStart_Click(object sender, EventArgs e)
		{
			RHCommunicationBase comm = port();
			if (comm == null)
			{
				return;
			}
			float frequency = (float)numericUpDownFrequency.Value;
			float level = (float)numericUpDownLevel.Value;
			// A failed start leaves toneOn false, so closing the window sends no stop.
			toneOn = targetArray != null ? comm.StartTestTone(targetArray, frequency, level) : comm.StartTestTone(targetColumn, frequency, level);
			labelState.Text = toneOn ? "Test tone on." : "The test tone could not be started.";
		}

		private void buttonStop_Click(object sender, EventArgs e)
		{
			RHCommunicationBase comm = port();
			if (comm == null)
			{
				return;
			}
			bool stopped = targetArray != null ? comm.StopTestTone(targetArray) : comm.StopTestTone(targetColumn);
			// When the stop fails, toneOn stays true, so closing the window tries once more.
			toneOn = !stopped;
			labelState.Text = stopped ? "Test tone off." : "The test tone could not be stopped.";
		}

		private void FormTestTone_FormClosing(object sender, FormClosingEventArgs e)
		{
			// The stop result does not cancel closing; the window closes even if the tone could
			// not be stopped.
			if (toneOn)
			{
				buttonStop_Click(sender, e);
			}
		}
	}
}
