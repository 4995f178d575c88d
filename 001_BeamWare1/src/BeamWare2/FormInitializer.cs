/*
 * Lets the user pick IC8 or IC16/8 for one column and writes a fresh ICID and that type to it on a
 * background worker. The click handler looks up the column's port by its COM port name and saves
 * the old ICID and type. It then puts the new values on the column object itself and hands the
 * column to the port's WriteColumn. The completion handler keeps the new values only on a true
 * result; otherwise it puts the saved ones back.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using BeamWare2.Communication;
using BeamWare2.Objects;

namespace BeamWare2
{
	/// <summary>
	/// Initializes a column: it gets a new ICID (RHColumnData.GetCurrentColumnIdentifier) and the
	/// column type chosen here, written to the column through its port. When the write fails, the
	/// column keeps its old ICID and type.
	/// </summary>
	public class FormInitializer : Form
	{
		private RHColumn column;
		private uint oldIdentifier;
		private RHColumnType oldType;
		private RadioButton radioButtonIC8 = new RadioButton();
		private RadioButton radioButtonIC168 = new RadioButton();
		private Button buttonInitialize = new Button();
		private Label labelState = new Label();

		public FormInitializer(RHColumn column)
		{
			this.column = column;
			DialogLayout.Frame(this, "Initialize Column", 320, 160);
			Label labelColumn = new Label();
			labelColumn.SetBounds(12, 9, 296, 20);
			labelColumn.Text = "Column HW-ID " + column.HardwareID + " on " + column.COMPort + ", ICID " + column.IdentifierStr;
			radioButtonIC8.SetBounds(12, 40, 200, 20);
			radioButtonIC8.Text = "Column type IC8";
			radioButtonIC168.SetBounds(12, 62, 200, 20);
			radioButtonIC168.Text = "Column type IC16/8";
			// Any type other than IC168 is offered as IC8, so exactly one of the two buttons
			// starts checked.
			radioButtonIC8.Checked = column.ColumnType != RHColumnType.IC168;
			radioButtonIC168.Checked = column.ColumnType == RHColumnType.IC168;
			labelState.SetBounds(12, 92, 296, 20);
			buttonInitialize.Text = "&Initialize";
			buttonInitialize.SetBounds(152, 125, 75, 23);
			buttonInitialize.Click += new EventHandler(buttonInitialize_Click);
			Controls.AddRange(new Control[] { labelColumn, radioButtonIC8, radioButtonIC168, labelState, buttonInitialize });
			DialogLayout.Closer(this, "Cancel", DialogResult.Cancel, 233, 125);
		}

		private void buttonInitialize_Click(object sender, EventArgs e)
		{
			// Without a known port nothing is changed, and the column's values and the button stay
			// as they are.
			RHCommunicationBase comm = RHPorts.GetByPortname(column.COMPort);
			if (comm == null)
			{
				labelState.Text = "The column is connected to no known port.";
				return;
			}
			// Disabling the button keeps a second write from starting while the worker runs; only
			// the failure branch enables it again, since success closes the dialog.
			buttonInitialize.Enabled = false;
			// The old values must be saved before they are overwritten below;
			// worker_RunWorkerCompleted restores them when the write fails.
			oldIdentifier = column.Identifier;
			oldType = column.ColumnType;
			column.Identifier = RHColumnData.GetCurrentColumnIdentifier();
			column.ColumnType = radioButtonIC168.Checked ? RHColumnType.IC168 : RHColumnType.IC8;
			// The worker is created on the UI thread, so ProgressChanged and RunWorkerCompleted
			// run there and may set labels directly.
			BackgroundWorker worker = new BackgroundWorker();
			worker.WorkerReportsProgress = true;
			worker.ProgressChanged += delegate(object s, ProgressChangedEventArgs p) { if (p.UserState != null) labelState.Text = p.UserState.ToString(); };
			worker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(worker_RunWorkerCompleted);
			worker.DoWork += new DoWorkEventHandler(comm.WriteColumn);
			// WriteColumn receives the column object, which already carries the new ICID and type,
			// together with a false flag.
			worker.RunWorkerAsync(new object[] { column, false });
		}

		private void worker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			// Error is tested first because reading Result of a failed worker throws; a missing or
			// non-bool result counts as failure.
			if (e.Error == null && e.Result is bool && (bool)e.Result)
			{
				column.OnlineData = column.OfflineData;
				// Reading the row brings it up to date.
				ListViewItem row = column.ListOfColumnsItem;
				DialogResult = DialogResult.OK;
			}
			else
			{
				column.Identifier = oldIdentifier;
				column.ColumnType = oldType;
				labelState.Text = "The column could not be initialized.";
				buttonInitialize.Enabled = true;
			}
		}
	}
}
