/*
 * Edits the program options on four tabs that are built in code: General, Appearance, Scales and
 * COM Ports, at indices 0 to 3. Each page holds one top-down FlowLayoutPanel, and the add helpers
 * append labelled controls to it. The public properties read and write those controls directly,
 * and numeric values are clamped into each control's range when set. Setting COMPorts fills one
 * row per port and keeps clones of the ports; COMPortsChanged compares the rows as read back
 * against those clones.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using BeamWare2.Communication;

namespace BeamWare2
{
	/// <summary>
	/// File - Options: units and ear height (tab 0), drawing (tab 1), scales (tab 2) and the COM
	/// ports with the hardware IDs scanned on each (tab 3). The caller fills the properties, shows
	/// the dialog and takes the values back on OK.
	/// </summary>
	public class FormOptions : Form
	{
		private TabControl tabControl = new TabControl();
		private RadioButton radioButtonMetric, radioButtonImperial;
		private NumericUpDown numericUpDownEarHeight;
		private CheckBox checkBoxLevelLines, checkBoxAxis, checkBoxGrid, checkBoxFocalPoint, checkBoxOpeningAngle, checkBoxSteeringAngle, checkBoxHorizontalOpeningAngle;
		private CheckBox checkBoxScaleAutomatically, checkBoxFixedRange, checkBoxShowThirds;
		private NumericUpDown numericUpDownFixedRange, numericUpDownRoundUp, numericUpDownLevelLower, numericUpDownLevelUpper, numericUpDownMappingLower, numericUpDownMappingUpper;
		private FlowLayoutPanel panelPorts;
		/// <summary>
		/// The baseline for COMPortsChanged, replaced on every set of COMPorts; it stays empty if
		/// COMPorts is never set.
		/// </summary>
		private List<RHPorts> initialPorts = new List<RHPorts>();

		public FormOptions(int selectedTab)
		{
			DialogLayout.Frame(this, "Options", 400, 340);
			tabControl.SetBounds(8, 8, 384, 290);

			TabPage general = addPage("General");
			radioButtonMetric = (RadioButton)add(general, new RadioButton(), "Metric units (m)");
			radioButtonImperial = (RadioButton)add(general, new RadioButton(), "Imperial units (ft)");
			// Range 0 to 10 with two decimals, so addNumber steps it by 0.1.
			numericUpDownEarHeight = addNumber(general, "Ear height of audience areas [m]", 0, 10, 2);

			TabPage appearance = addPage("Appearance");
			checkBoxLevelLines = addCheck(appearance, "Draw level lines");
			checkBoxAxis = addCheck(appearance, "Draw axis");
			checkBoxGrid = addCheck(appearance, "Draw grid");
			checkBoxFocalPoint = addCheck(appearance, "Draw focal points");
			checkBoxOpeningAngle = addCheck(appearance, "Draw opening angles");
			checkBoxSteeringAngle = addCheck(appearance, "Draw steering angles");
			checkBoxHorizontalOpeningAngle = addCheck(appearance, "Show horizontal opening angle in the layout");

			TabPage scales = addPage("Scales");
			checkBoxScaleAutomatically = addCheck(scales, "Scale level view automatically");
			checkBoxFixedRange = addCheck(scales, "Automatic scale with fixed range");
			numericUpDownFixedRange = addNumber(scales, "Fixed range [dB]", 1, 100, 0);
			numericUpDownRoundUp = addNumber(scales, "Round up to [dB]", 1, 20, 0);
			numericUpDownLevelLower = addNumber(scales, "Level view lower limit [dB]", 0, 200, 0);
			numericUpDownLevelUpper = addNumber(scales, "Level view upper limit [dB]", 0, 200, 0);
			numericUpDownMappingLower = addNumber(scales, "Mapping lower limit [dB]", 0, 200, 0);
			numericUpDownMappingUpper = addNumber(scales, "Mapping upper limit [dB]", 0, 200, 0);
			checkBoxShowThirds = addCheck(scales, "Show third octave bands");

			TabPage ports = addPage("COM Ports");
			// addPage makes the FlowLayoutPanel the page's first control, so port rows and the Add
			// Port button share that panel.
			panelPorts = (FlowLayoutPanel)ports.Controls[0];
			Button buttonAddPort = (Button)add(ports, new Button(), "Add Port");
			buttonAddPort.Width = 100;
			// A row added with null has no port until the user chooses one, and the COMPorts
			// getter leaves it out until then.
			buttonAddPort.Click += delegate { addPortRow(null); };

			// Clamped into the existing page indices: with four pages, selectedTab 7 opens tab 3
			// and -1 opens tab 0.
			tabControl.SelectedIndex = Math.Max(0, Math.Min(selectedTab, tabControl.TabCount - 1));
			Controls.Add(tabControl);
			DialogLayout.Closer(this, "OK", DialogResult.OK, 236, 307);
			DialogLayout.Closer(this, "Cancel", DialogResult.Cancel, 317, 307);
		}

		#region building the pages

		/// <summary>
		/// Every page gets exactly one child, a non-wrapping, scrolling top-down FlowLayoutPanel;
		/// add and the COM Ports setup rely on it being Controls[0].
		/// </summary>
		private TabPage addPage(string title)
		{
			TabPage page = new TabPage(title);
			FlowLayoutPanel flow = new FlowLayoutPanel();
			flow.Dock = DockStyle.Fill;
			flow.FlowDirection = FlowDirection.TopDown;
			flow.WrapContents = false;
			flow.AutoScroll = true;
			page.Controls.Add(flow);
			tabControl.TabPages.Add(page);
			return page;
		}

		/// <summary>
		/// Sets the text, fixes the width at 340 and appends the control to the page's flow panel.
		/// It returns the same control so callers can cast it back.
		/// </summary>
		private Control add(TabPage page, Control control, string text)
		{
			control.Text = text;
			control.Width = 340;
			page.Controls[0].Controls.Add(control);
			return control;
		}

		private CheckBox addCheck(TabPage page, string text)
		{
			return (CheckBox)add(page, new CheckBox(), text);
		}

		/// <summary>
		/// The returned NumericUpDown sits in a 24-pixel-high Panel row with its label at the left
		/// (240 wide) and the number at x 250. Its range is min to max, and its step is 0.1 when
		/// decimals are shown, else 1.
		/// </summary>
		private NumericUpDown addNumber(TabPage page, string text, int min, int max, int decimals)
		{
			Panel row = (Panel)add(page, new Panel(), "");
			row.Height = 24;
			Label label = new Label();
			label.Text = text;
			label.SetBounds(0, 3, 240, 20);
			NumericUpDown number = new NumericUpDown();
			number.SetBounds(250, 0, 80, 20);
			number.Minimum = min;
			number.Maximum = max;
			number.DecimalPlaces = decimals;
			number.Increment = decimals > 0 ? 0.1m : 1m;
			row.Controls.Add(label);
			row.Controls.Add(number);
			return number;
		}

		/// <summary>
		/// Each row's RemoveRequested handler captures that row, so the Remove button of a row
		/// removes only its own row from panelPorts.
		/// </summary>
		private void addPortRow(RHPorts port)
		{
			RHPortUserControl row = new RHPortUserControl();
			if (port != null)
			{
				row.RHPort = port;
			}
			row.RemoveRequested += delegate { panelPorts.Controls.Remove(row); };
			panelPorts.Controls.Add(row);
		}

		/// <summary>
		/// Setting NumericUpDown.Value outside Minimum..Maximum throws, so property setters pass
		/// values through here first. For example, an ear height of 12 becomes 10 and -3 becomes 0.
		/// </summary>
		private static decimal clamp(NumericUpDown number, float value)
		{
			return Math.Max(number.Minimum, Math.Min(number.Maximum, (decimal)value));
		}

		#endregion

		#region values

		/// <summary>
		/// Set by the program that shows the options; BeamWare II is no monitoring program.
		/// </summary>
		public bool IsMonitoringProgram { get; set; }

		public bool MetricUnits
		{
			get { return radioButtonMetric.Checked; }
			// Both buttons are set explicitly, so false checks Imperial rather than leaving
			// neither checked.
			set
			{
				radioButtonMetric.Checked = value;
				radioButtonImperial.Checked = !value;
			}
		}

		/// <summary>
		/// Values go through decimal, so a float setter rounds to the control's decimal places, and
		/// the getter returns the control's value and not the one that was set.
		/// </summary>
		public float AudienceAreaEarHeight { get { return (float)numericUpDownEarHeight.Value; } set { numericUpDownEarHeight.Value = clamp(numericUpDownEarHeight, value); } }
		public bool DrawLevelLines { get { return checkBoxLevelLines.Checked; } set { checkBoxLevelLines.Checked = value; } }
		public bool DrawAxis { get { return checkBoxAxis.Checked; } set { checkBoxAxis.Checked = value; } }
		public bool DrawGrid { get { return checkBoxGrid.Checked; } set { checkBoxGrid.Checked = value; } }
		public bool DrawFocalPoint { get { return checkBoxFocalPoint.Checked; } set { checkBoxFocalPoint.Checked = value; } }
		public bool DrawOpeningAngle { get { return checkBoxOpeningAngle.Checked; } set { checkBoxOpeningAngle.Checked = value; } }
		public bool DrawSteeringAngle { get { return checkBoxSteeringAngle.Checked; } set { checkBoxSteeringAngle.Checked = value; } }
		public bool HorizontalOpeningAngle { get { return checkBoxHorizontalOpeningAngle.Checked; } set { checkBoxHorizontalOpeningAngle.Checked = value; } }
		public bool ShowThirds { get { return checkBoxShowThirds.Checked; } set { checkBoxShowThirds.Checked = value; } }
		public bool LevelViewScaleAutomatically { get { return checkBoxScaleAutomatically.Checked; } set { checkBoxScaleAutomatically.Checked = value; } }
		public bool LevelViewScaleFixedRange { get { return checkBoxFixedRange.Checked; } set { checkBoxFixedRange.Checked = value; } }

		public float LevelViewFixedRangeRange { get { return (float)numericUpDownFixedRange.Value; } set { numericUpDownFixedRange.Value = clamp(numericUpDownFixedRange, value); } }
		public float LevelViewFixedRangeRoundUp { get { return (float)numericUpDownRoundUp.Value; } set { numericUpDownRoundUp.Value = clamp(numericUpDownRoundUp, value); } }
		public float LevelViewLowerLimit { get { return (float)numericUpDownLevelLower.Value; } set { numericUpDownLevelLower.Value = clamp(numericUpDownLevelLower, value); } }
		public float LevelViewUpperLimit { get { return (float)numericUpDownLevelUpper.Value; } set { numericUpDownLevelUpper.Value = clamp(numericUpDownLevelUpper, value); } }
		public float MappingLowerLimit { get { return (float)numericUpDownMappingLower.Value; } set { numericUpDownMappingLower.Value = clamp(numericUpDownMappingLower, value); } }
		public float MappingUpperLimit { get { return (float)numericUpDownMappingUpper.Value; } set { numericUpDownMappingUpper.Value = clamp(numericUpDownMappingUpper, value); } }

		/// <summary>
		/// One row per port; rows without a port to choose are left out.
		/// </summary>
		public List<RHPorts> COMPorts
		{
			// Rows whose RHPort is null, such as a freshly added empty row, are skipped, so the
			// list can be shorter than the number of rows.
			get
			{
				List<RHPorts> ports = new List<RHPorts>();
				foreach (RHPortUserControl row in panelPorts.Controls.OfType<RHPortUserControl>())
				{
					RHPorts port = row.RHPort;
					if (port != null)
					{
						ports.Add(port);
					}
				}
				return ports;
			}
			set
			{
				// ToList copies the rows first because removing controls while enumerating the
				// live collection would change it under the loop.
				foreach (RHPortUserControl row in panelPorts.Controls.OfType<RHPortUserControl>().ToList())
				{
					panelPorts.Controls.Remove(row);
				}
				initialPorts = new List<RHPorts>();
				foreach (RHPorts port in value)
				{
					// The baseline keeps a clone of each port, while the row gets the port passed
					// in.
					initialPorts.Add(port.Clone());
					addPortRow(port);
				}
			}
		}

		/// <summary>
		/// Compares count first, then pairs by position with RHPorts.Equals. Removing one of three
		/// rows gives 2 against 3 and returns true; the same ports in a different order also count
		/// as changed.
		/// </summary>
		public bool COMPortsChanged
		{
			get
			{
				List<RHPorts> ports = COMPorts;
				if (ports.Count != initialPorts.Count)
				{
					return true;
				}
				for (int i = 0; i < ports.Count; i++)
				{
					if (!ports[i].Equals(initialPorts[i]))
					{
						return true;
					}
				}
				return false;
			}
		}

		#endregion
	}
}
