using System;
using System.Windows.Forms;
using BeamWare2.Objects;

namespace BeamWare2
{
	/// <summary>
	/// Prepare For Canvas: the user checks the arrays that get a Canvas array number, at most
	/// maxChecked of them (Canvas numbers them "array 1" to "array 8").
	/// </summary>
	public class FormPrepareForCanvas : FormSelectArrays
	{
		public int maxChecked = 8;

		public FormPrepareForCanvas()
		{
			labelText.Text = "Which Arrays do you want to prepare for Canvas (at most " + maxChecked + ")?";
			checkBoxPrepareForCanvas.Visible = false;
			checkedListBoxArrays.ItemCheck += new ItemCheckEventHandler(checkedListBoxArrays_ItemCheck);
		}

		public void AddArray(RHArray array, bool isChecked)
		{
			checkedListBoxArrays.Items.Add(array, isChecked);
		}

		private void checkedListBoxArrays_ItemCheck(object sender, ItemCheckEventArgs e)
		{
			if (e.NewValue == CheckState.Checked && checkedListBoxArrays.CheckedItems.Count >= maxChecked)
			{
				e.NewValue = CheckState.Unchecked;
			}
		}
	}
}
