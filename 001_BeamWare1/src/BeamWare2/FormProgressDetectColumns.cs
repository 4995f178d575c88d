/*
 * Runs one BackgroundWorker per port in RHPorts.RHComm, pairing worker i with RHComm entry i by
 * index, and shows their combined progress in one dialog. The caller sets NetworkMode first, which
 * attaches the matching port method as each worker's DoWork handler, and then calls StartScanning,
 * StartWriting or StartPrepareForCanvas. Detection progress is summed across ports into one bar.
 * Write progress goes to a group box per port. Completed results are merged into Result, and when
 * no worker is busy any more, setting DialogResult closes the dialog.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using BeamWare2.Communication;
using BeamWare2.Objects;
using System.ComponentModel;

namespace BeamWare2
{
    /// <summary>
    /// The form to detect Rack Horns across all RHComm ports connected.
    /// </summary>
    public partial class FormProgressDetectColumns : Form
    {
        /// <summary>
        /// The duplicated result of all networks.
        /// </summary>
        public object Result;

        #region Private Fields
        /// <summary>
        /// Actual network mode.
        /// </summary>
        private NetworkMode networkMode;

        /// <summary>
        /// All workers associated with the RHCommand ports.
        /// </summary>
        private List<BackgroundWorker> workers;

        /// <summary>
        /// Latest detection progress report per port name; each report replaces the previous one
        /// for that port, so the overall bar is summed from the current state of every port.
        /// </summary>
        private Dictionary<string, DetectColumnsProgress> progress;
        #endregion

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="FormProgressDetectColumns"/> class.
        /// </summary>
        public FormProgressDetectColumns()
        {
            InitializeComponent();
            Result = null;

            networkMode = BeamWare2.NetworkMode.None;

            workers = new List<BackgroundWorker>();
            progress = new Dictionary<string, DetectColumnsProgress>();
            // Workers are created once, here, and matched to ports only by index, so the pairing
            // relies on RHComm keeping the same entries in the same order while this form lives.
            for (int i = 0; i < RHPorts.RHComm.Count; i++)
            {
                BackgroundWorker w = new BackgroundWorker();
                w.WorkerReportsProgress = true;
                w.WorkerSupportsCancellation = true;

                // Attach event handlers.
                w.ProgressChanged +=new ProgressChangedEventHandler(backgroundWorker1_ProgressChanged);
                // Every worker shares both handlers; the handlers tell the workers apart with
                // workers.IndexOf(sender).
                w.RunWorkerCompleted += new RunWorkerCompletedEventHandler(backgroundWorker1_RunWorkerCompleted);

                workers.Add(w);
            }
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// Starts the scanning.
        /// </summary>
        public void StartScanning()
        {
            // Starts every worker with no argument; the DoWork handlers come from the NetworkMode
            // setter, so the mode must be set before this call.
            for (int i = 0; i < workers.Count; i++)
            {
                //start the background worker
                workers[i].RunWorkerAsync();
            }
        }

        /// <summary>
        /// Starts the writing.
        /// </summary>
        /// <param name="writeData">The write data.</param>
        public void StartWriting(List<RHColumn> writeData)
        {
            // Gives each port's worker only the columns whose COMPort matches that port; a port
            // with no matching columns still runs with an empty list. The argument is { columns,
            // true }.
            for (int i = 0; i < RHPorts.RHComm.Count; i++)
            {
                List<RHColumn> rowData = new List<RHColumn>();
                RHCommunicationBase comm = (RHCommunicationBase)RHPorts.RHComm.GetByIndex(i);
                for (int k = 0; k < writeData.Count; k++)
                {
                    if (writeData[k].COMPort == comm.Port)
                        rowData.Add(writeData[k]);
                }

                // WriteData reads { columns, writeDSP }.
                workers[i].RunWorkerAsync(new object[] { rowData, true });
            }
        }

        /// <summary>
        /// Starts the prepare for canvas.
        /// </summary>
        /// <param name="arrays">The arrays.</param>
        public void StartPrepareForCanvas(List<RHArray> arrays)
        {
            if (arrays.Count > 0)
            {
                // Only the first array's COM port decides which worker runs, and at most one
                // worker is started; an empty list starts none.
                string comPort = arrays[0].GetCOMPort();
                for (int i = 0; i < RHPorts.RHComm.Count; i++)
                {
                    RHCommunicationBase comm = RHPorts.RHComm.GetByIndex(i) as RHCommunicationBase;
                    if (comm.Port == comPort)
                    {
                        workers[i].RunWorkerAsync(arrays);
                        break;
                    }
                }
            }
        }
        #endregion


        #region Properties
        /// <summary>
        /// The actual network mode.
        /// </summary>
        public NetworkMode NetworkMode
        {
            get { return networkMode; }
            set
            {
                // Handlers are attached only when the mode actually changes, so setting the same
                // mode twice does not attach DoWork a second time.
                if (networkMode != value)
                {
                    networkMode = value;
                    switch (networkMode)
                    {
                        case NetworkMode.None:
                            this.Visible = false;
                            break;
                        // The three detection modes all attach DetectColumns and differ only in
                        // the window title.
                        case NetworkMode.ScanArrays:
                            this.Text = "  Scanning for Arrays on Network...";
                            for (int i = 0; i < workers.Count; i++)
                                workers[i].DoWork += new DoWorkEventHandler((RHPorts.RHComm.GetByIndex(i) as RHCommunicationBase).DetectColumns);
                            break;
                        case NetworkMode.RestoreProject:
                            this.Text = "  Restoring Project from Network...";
                            for (int i = 0; i < workers.Count; i++)
                                workers[i].DoWork += new DoWorkEventHandler((RHPorts.RHComm.GetByIndex(i) as RHCommunicationBase).DetectColumns);
                            break;
                        case NetworkMode.ScanColumns:
                            this.Text = "  Scanning for Columns on Network...";
                            for (int i = 0; i < workers.Count; i++ )
                                workers[i].DoWork += new DoWorkEventHandler((RHPorts.RHComm.GetByIndex(i) as RHCommunicationBase).DetectColumns);
                            break;
                        case NetworkMode.WriteArrays:
                            this.Text = "  Writing to Network...";


                            // Change length of the form
                            progressBar1.Visible = labelStatus.Visible = false;

                            // Adds one progress group box per port, docked to the top.
                            // BringToFront changes the z-order, which decides how the docked boxes
                            // stack.
                            for (int i = 0; i < workers.Count; i++)
                            {
                                // Prepare form.
                                RHCommunicationBase comm = (RHCommunicationBase)RHPorts.RHComm.GetByIndex(i);
                                PortProgressGroupbox newPortGroup = new PortProgressGroupbox();
                                newPortGroup.Portname = comm.Port;
                                newPortGroup.SetState(0, "Start writing...");
                                this.Controls.Add(newPortGroup);
                                newPortGroup.Dock = DockStyle.Top;
                                newPortGroup.BringToFront();

                                // Recomputed on each pass, so the Cancel button ends up 20 pixels
                                // below the last group box and the form 60 pixels taller than the
                                // button's bottom edge.
                                buttonCancel.Top = newPortGroup.Bottom + 20;
                                this.Height = buttonCancel.Bottom + 60;

                                // Fill event handler.
                                workers[i].DoWork += new DoWorkEventHandler(comm.WriteData);
                            }
                            break;
                        // Attaches PrepareForCanvas to every worker, although
                        // StartPrepareForCanvas runs only the one whose port matches.
                        case NetworkMode.PrepareForCanvas:
                            this.Text = "  Preparing for Canvas...";
                            for (int i = 0; i < workers.Count; i++)
                                workers[i].DoWork += new DoWorkEventHandler((RHPorts.RHComm.GetByIndex(i) as RHCommunicationBase).PrepareForCanvas);
                            break;
                    }
                }
            }
        }
        #endregion


        #region Private Methodes
        /// <summary>
        /// Determines wether all workers are completed.
        /// </summary>
        /// <returns>Completeness of all workers.</returns>
        private bool AllWorkerCompleted()
        {
            for (int i = 0; i < workers.Count; i++)
            {
                // BackgroundWorker clears IsBusy before it raises RunWorkerCompleted, so a worker
                // that is just completing already counts as finished here.
                if (workers[i].IsBusy)
                    return false;
            }
            return true;
        }
        #endregion

        #region Event Handlers
        /// <summary>
        /// Handles the RunWorkerCompleted event of the backgroundWorker1 control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.ComponentModel.RunWorkerCompletedEventArgs"/> instance containing the event data.</param>
        private void backgroundWorker1_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // A cancelled worker sets Result to null, which drops whatever the other ports had
            // already delivered.
            if (!e.Cancelled)
            {
                // Column lists from each port are concatenated in the order the workers complete,
                // giving one list across all ports.
                if (e.Result is List<RHColumnData>)
                {
                    if (!(this.Result is List<RHColumnData>))
                        this.Result = new List<RHColumnData>();
                    (this.Result as List<RHColumnData>).AddRange((e.Result as List<RHColumnData>));
                }
                else if ((this.NetworkMode == NetworkMode.WriteArrays) && (e.Result is string))
                {
                    // Add result.
                    if (this.Result == null)
                        this.Result = "";
                    // Only lines starting with "Error " or "Column " are kept, and they are
                    // appended without the split newline. Example: "Column 3 ok\nError 5\nDone"
                    // gives rowOk 1 and rowError 1, and "Done" is dropped.
                    string str = e.Result as string;
                    string[] lines = new string[0];
                    if (str != null)
                        lines = str.Split( '\n');
                    int rowError = 0;
                    int rowOk = 0;
                    for (int i = 0; i < lines.Length; i++ )
                    {
                        if (lines[i].StartsWith("Error "))
                        {
                            rowError++;
                            this.Result += lines[i];
                        }
                        if (lines[i].StartsWith("Column "))
                        {
                            rowOk++;
                            this.Result += lines[i];
                        }
                    }

                    // Finds the group box of the sender's port by name and writes that port's
                    // success and error counts into it.
                    int index = workers.IndexOf((BackgroundWorker)sender);
                    if (index >= 0)
                    {
                        string portname = (RHPorts.RHComm.GetByIndex(index) as RHCommunicationBase).Port;
                        for(int i = 0;i<this.Controls.Count;i++)
                        {
                            PortProgressGroupbox pcg = this.Controls[i] as PortProgressGroupbox;
                            if (pcg != null)
                            {
                                if (pcg.Portname == portname)
                                {
                                    pcg.SetFinished(String.Format("{0} Columns successfully written, {1} with errors.", rowOk, rowError));
                                    break;
                                }
                            }
                        }
                    }

                }
                else
                {
                    // Any other result type overwrites Result, so with several workers the last
                    // one to complete wins.
                    this.Result = e.Result;
                }
            }
            else
                this.Result = null;

            // Because the completing worker is no longer busy, the last worker to finish triggers
            // this block. The "Summary:" prefix is added once. The dialog result reflects only
            // that last worker's cancellation.
            if (AllWorkerCompleted())
            {
                // Make one string from the result.
                if (this.NetworkMode == NetworkMode.WriteArrays)
                    this.Result = "Summary:" + Environment.NewLine + this.Result;
                // Close form.
                this.DialogResult = (e.Cancelled) ? DialogResult.Cancel : DialogResult.OK;
            }
        }

        /// <summary>
        /// Handles the ProgressChanged event of the backgroundWorker1 control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.ComponentModel.ProgressChangedEventArgs"/> instance containing the event data.</param>
        private void backgroundWorker1_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // Detection reports carry per-port counters rather than a percentage, and these
            // counters are merged across ports.
            if (e.UserState is DetectColumnsProgress)
            {
                DetectColumnsProgress progData = e.UserState as DetectColumnsProgress;
                if (progress.ContainsKey(progData.Portname))
                {
                    progress[progData.Portname] = progData;
                }
                else
                    progress.Add(progData.Portname, progData);

                int id = 0;
                int count = 0;
                int found = 0;
                foreach (DetectColumnsProgress p in progress.Values)
                {
                    id += p.Index;
                    count += p.Count;
                    found += p.Found;
                }
                // Example: port A at Index 10 of Count 50 and port B at Index 20 of Count 50 give
                // 30 * 100 / 100 = 30 percent.
                progressBar1.Value = (int)Math.Round(((double)id) * 100 / count);
                labelStatus.Text = String.Format("{0} Columns found", found);
            }
            else
            {
                // Other reports go to the sender port's group box when one exists, as in write
                // mode; otherwise they go to the shared bar and label.
                int index = workers.IndexOf((BackgroundWorker)sender);
                if (index >= 0)
                {
                    string portname = (RHPorts.RHComm.GetByIndex(index) as RHCommunicationBase).Port;
                    for (int i = 0; i < this.Controls.Count; i++)
                    {
                        PortProgressGroupbox pcg = this.Controls[i] as PortProgressGroupbox;
                        if (pcg != null)
                        {
                            if (pcg.Portname == portname)
                            {
                                // Returning here keeps a port's report from also moving the shared
                                // progress bar.
                                pcg.SetState(e.ProgressPercentage, (e.UserState != null) ? e.UserState.ToString() : null);
                                return;
                            }
                        }
                    }
                }


                // ProgressBar.Value throws if the value falls outside Minimum to Maximum, 0 to 100
                // by default, so workers report percentages in that range.
                progressBar1.Value = e.ProgressPercentage;
                if (e.UserState != null)
                    labelStatus.Text = e.UserState.ToString();
            }
        }

        /// <summary>
        /// Handles the Click event of the buttonCancel control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
        private void buttonCancel_Click(object sender, EventArgs e)
        {
            // Cancel background worker.
            buttonCancel.Enabled = false;

            // CancelAsync only sets CancellationPending. Each DoWork handler must notice it and
            // set Cancel for RunWorkerCompleted to report Cancelled, and the button stays disabled
            // so the request is sent once.
            for (int i = 0; i < workers.Count; i++)
            {
                workers[i].CancelAsync();
            }
        }
        #endregion
    }
}
