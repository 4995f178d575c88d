/*
 * A modal picker for a single array. Arrays replaces the list's items, and Project fills them with
 * every array of a project in index order. OK stays disabled until a row is selected, and
 * SelectedArray returns that row's RHArray, or null when nothing is selected.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using BeamWare2.Objects;

namespace BeamWare2
{
	/// <summary>
	/// Lets the user pick one array: from the given Arrays, or from all arrays of the Project.
	/// </summary>
	public class FormSelectArray : Form
	{
		private Label labelText = new Label();
		private ListBox listBoxArrays = new ListBox();
		private Button buttonOK;

		public FormSelectArray()
		{
			DialogLayout.Frame(this, FormBeamWare2.PROGRAMMNAMEVERSION, 320, 250);
			labelText.SetBounds(12, 9, 296, 30);
			labelText.Text = "Please select an Array:";
			listBoxArrays.SetBounds(12, 42, 296, 160);
			// The lambda reads the buttonOK field when an event fires, so it sees the button
			// assigned further down.
			listBoxArrays.SelectedIndexChanged += delegate { buttonOK.Enabled = listBoxArrays.SelectedItem != null; };
			// A double click accepts only when OK is enabled, that is, when a row is selected.
			listBoxArrays.DoubleClick += delegate { if (buttonOK.Enabled) DialogResult = DialogResult.OK; };
			Controls.AddRange(new Control[] { labelText, listBoxArrays });
			buttonOK = DialogLayout.Closer(this, "OK", DialogResult.OK, 152, 215);
			buttonOK.Enabled = false;
			DialogLayout.Closer(this, "Cancel", DialogResult.Cancel, 233, 215);
		}

		public List<RHArray> Arrays
		{
			set
			{
				listBoxArrays.Items.Clear();
				listBoxArrays.Items.AddRange(value.ToArray());
			}
		}

		public RHProject Project
		{
			set
			{
				List<RHArray> arrays = new List<RHArray>();
				// Arrays are read by index from 0 to ArrayCount - 1, so the list keeps the
				// project's order.
				for (int i = 0; i < value.ArrayCount; i++)
				{
					arrays.Add(value.getArray(i));
				}
				Arrays = arrays;
			}
		}

		public string Label
		{
			set { labelText.Text = value; }
		}

		public RHArray SelectedArray
		{
			get { return (RHArray)listBoxArrays.SelectedItem; }
		}
	}
}
