using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using BeamWare2.Objects;

namespace BeamWare2
{
	/// <summary>
	/// Write To Network: the user checks the arrays to be written and may ask for Prepare For Canvas
	/// afterwards. TargetArrays gives the offered arrays when set and the checked ones when read.
	/// </summary>
	public class FormSelectArrays : Form
	{
		protected Label labelText = new Label();
		protected CheckedListBox checkedListBoxArrays = new CheckedListBox();
		protected CheckBox checkBoxPrepareForCanvas = new CheckBox();

		public FormSelectArrays()
		{
			DialogLayout.Frame(this, FormBeamWare2.PROGRAMMNAMEVERSION, 360, 290);
			labelText.SetBounds(12, 9, 336, 30);
			labelText.Text = "Which Arrays do you want to write to the network?";
			checkedListBoxArrays.SetBounds(12, 42, 336, 170);
			checkedListBoxArrays.CheckOnClick = true;
			checkBoxPrepareForCanvas.SetBounds(12, 222, 336, 20);
			checkBoxPrepareForCanvas.Text = "Prepare for Canvas afterwards";
			Controls.AddRange(new Control[] { labelText, checkedListBoxArrays, checkBoxPrepareForCanvas });
			DialogLayout.Closer(this, "OK", DialogResult.OK, 192, 255);
			DialogLayout.Closer(this, "Cancel", DialogResult.Cancel, 273, 255);
		}

		public RHArray[] TargetArrays
		{
			get { return getSelectedArrays().ToArray(); }
			set
			{
				checkedListBoxArrays.Items.Clear();
				checkedListBoxArrays.Items.AddRange(value);
			}
		}

		public void AddToSelection(RHArray array)
		{
			int index = checkedListBoxArrays.Items.IndexOf(array);
			if (index >= 0)
			{
				checkedListBoxArrays.SetItemChecked(index, true);
			}
		}

		/// <summary>
		/// The checked arrays, in the order offered.
		/// </summary>
		public List<RHArray> getSelectedArrays()
		{
			List<RHArray> selected = new List<RHArray>();
			foreach (object item in checkedListBoxArrays.CheckedItems)
			{
				selected.Add((RHArray)item);
			}
			return selected;
		}

		public bool PrepareForCanvas
		{
			get { return checkBoxPrepareForCanvas.Checked; }
		}

		/// <summary>
		/// This dialog leaves the arrays' IDs as they are.
		/// </summary>
		public bool ArrayIDsChanged
		{
			get { return false; }
		}
	}
}
