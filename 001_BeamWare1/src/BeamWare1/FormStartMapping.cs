/*
 * Lets the user pick a mapping resolution, passes it to the pressure calculator of the attached
 * side view, and shows progress until the calculator reports completion. A resolution button hides
 * the three choices, shows the progress bar and the cancel button, and subscribes to the
 * calculator's progress and completion events. It also stores the level in
 * SBTools.LastMappingLevel. Completion closes the dialog with OK, and cancel stops the calculator
 * thread and closes with Cancel. The ExtendedSideview property must be set before the dialog is
 * shown, or the resolution buttons do nothing; closing detaches the calculator handlers.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace BeamWare1
{
    /// <summary>
    /// for selecting a mapping resolution
    /// </summary>
    public class FormStartMapping : System.Windows.Forms.Form
    {
        private System.Windows.Forms.Button buttonHighResolution;
        private System.Windows.Forms.Button buttonMediumResolution;
        private System.Windows.Forms.Button buttonLowResolution;
        private System.Windows.Forms.ProgressBar progressBarMapping;
        private System.Windows.Forms.Button buttonCancelMapping;
        /// <summary>
        /// Null until the ExtendedSideview property is assigned; the click handlers and
        /// OnFormClosed test it before touching the calculator.
        /// </summary>
        private ExtendedSideView myExtendedSideview;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public FormStartMapping()
		{
			//
			// Required for Windows Form Designer support
			//
            InitializeComponent();
            myExtendedSideview = null;
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
        private void InitializeComponent()
        {
            this.buttonHighResolution = new System.Windows.Forms.Button();
            this.buttonMediumResolution = new System.Windows.Forms.Button();
            this.buttonLowResolution = new System.Windows.Forms.Button();
            this.buttonCancelMapping = new System.Windows.Forms.Button();
            this.progressBarMapping = new System.Windows.Forms.ProgressBar();
            this.SuspendLayout();
            // 
            // buttonHighResolution
            // 
            this.buttonHighResolution.Location = new System.Drawing.Point(12, 8);
            this.buttonHighResolution.Name = "buttonHighResolution";
            this.buttonHighResolution.Size = new System.Drawing.Size(140, 23);
            this.buttonHighResolution.TabIndex = 0;
            this.buttonHighResolution.Text = "High Resolution";
            this.buttonHighResolution.Click += new System.EventHandler(this.startCalculation);
            // 
            // buttonMediumResolution
            // 
            this.buttonMediumResolution.Location = new System.Drawing.Point(12, 36);
            this.buttonMediumResolution.Name = "buttonMediumResolution";
            this.buttonMediumResolution.Size = new System.Drawing.Size(140, 23);
            this.buttonMediumResolution.TabIndex = 1;
            this.buttonMediumResolution.Text = "Medium Resolution";
            this.buttonMediumResolution.Click += new System.EventHandler(this.startCalculation);
            // 
            // buttonLowResolution
            // 
            this.buttonLowResolution.Location = new System.Drawing.Point(12, 64);
            this.buttonLowResolution.Name = "buttonLowResolution";
            this.buttonLowResolution.Size = new System.Drawing.Size(140, 23);
            this.buttonLowResolution.TabIndex = 2;
            this.buttonLowResolution.Text = "Low Resolution";
            this.buttonLowResolution.Click += new System.EventHandler(this.startCalculation);
            // 
            // buttonCancelMapping
            // 
            this.buttonCancelMapping.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.buttonCancelMapping.Location = new System.Drawing.Point(12, 64);
            this.buttonCancelMapping.Name = "buttonCancelMapping";
            this.buttonCancelMapping.Size = new System.Drawing.Size(140, 23);
            this.buttonCancelMapping.TabIndex = 3;
            this.buttonCancelMapping.Text = "Cancel Calculation";
            this.buttonCancelMapping.Visible = false;
            this.buttonCancelMapping.Click += new System.EventHandler(this.buttonCancelMapping_Click);
            // 
            // progressBarMapping
            // 
            this.progressBarMapping.Location = new System.Drawing.Point(12, 24);
            this.progressBarMapping.Name = "progressBarMapping";
            this.progressBarMapping.Size = new System.Drawing.Size(140, 23);
            this.progressBarMapping.TabIndex = 4;
            this.progressBarMapping.Value = 45;
            this.progressBarMapping.Visible = false;
            // 
            // FormStartMapping
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.CancelButton = this.buttonCancelMapping;
            this.ClientSize = new System.Drawing.Size(162, 95);
            this.Controls.Add(this.progressBarMapping);
            this.Controls.Add(this.buttonMediumResolution);
            this.Controls.Add(this.buttonHighResolution);
            this.Controls.Add(this.buttonCancelMapping);
            this.Controls.Add(this.buttonLowResolution);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormStartMapping";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "  Start SPL Mapping...";
            this.ResumeLayout(false);

        }
		#endregion


        /// <summary>
        /// for event handling of PressureCalculator to display the progress of calculation
        /// </summary>
        /// <param name="proz"></param>
        private void OnPressureCalculatorProgressEvent(int level, int proz)
        {
            // Every exception is swallowed, including one from the final (-1, -1) report, which
            // lies outside the progress bar's range.
            try
            {
                if (WindowState == FormWindowState.Minimized)
                {
                    return;
                }
                // Progress arrives on the calculator's thread, so the call is re-posted to the UI
                // thread with the same level and percentage; BeginInvoke does not block that
                // thread.
                if (this.InvokeRequired)
                {
                    object[] parameter = new object[] { level, proz };
                    this.BeginInvoke(new PressureCalculatorProgressDelegate(OnPressureCalculatorProgressEvent), parameter);
                }
                else
                {
                    progressBarMapping.Value = proz;
                    Text = proz + "% Calculated...";
                    // Pumps pending messages so the bar and the title repaint while the
                    // calculation runs.
                    Application.DoEvents();
                }
            }
            catch (Exception) { }
        }


        /// <summary>
        /// Closes the dialog with OK once the mapping has finished. The event comes from the
        /// calculation thread, so the close is marshalled to the UI thread.
        /// </summary>
        private void OnPressureCalculatorEvent()
        {
            if (this.InvokeRequired)
            {
                this.BeginInvoke(new PressureCalculatorDelegate(OnPressureCalculatorEvent));
                return;
            }
            // Setting DialogResult on the modal dialog closes it, which then runs OnFormClosed.
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// The calculator outlives the dialog, so its handlers are detached when the dialog closes.
        /// </summary>
        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            if (myExtendedSideview != null)
            {
                myExtendedSideview.myPressureCalculator.PressureCalculatorProgressEvent -= OnPressureCalculatorProgressEvent;
                myExtendedSideview.myPressureCalculator.PressureCalculatorEvent -= OnPressureCalculatorEvent;
            }
            base.OnFormClosed(e);
        }

        private void startCalculation(object sender, EventArgs e)
        {
            if (myExtendedSideview != null)
            {
                Text = "Calculating Mapping...";
                buttonHighResolution.Visible = false;
                buttonLowResolution.Visible = false;
                buttonMediumResolution.Visible = false;
                progressBarMapping.Visible = true;
                buttonCancelMapping.Visible = true;
                progressBarMapping.Value = 0;
                // The resolution buttons are hidden right after the first click, so these handlers
                // are attached once per dialog and OnFormClosed removes them.
                myExtendedSideview.myPressureCalculator.PressureCalculatorProgressEvent += new PressureCalculatorProgressDelegate(OnPressureCalculatorProgressEvent);
                myExtendedSideview.myPressureCalculator.PressureCalculatorEvent += new PressureCalculatorDelegate(OnPressureCalculatorEvent);

                // Low maps to level 1, medium to 2 and high to 3; these index
                // PressureCalculator.intervall, giving samples every 9, 3 and 1 pixels.
                SBTools.LastMappingLevel = 1;
                if (sender.Equals(buttonHighResolution)) SBTools.LastMappingLevel = 3;
                else if (sender.Equals(buttonMediumResolution)) SBTools.LastMappingLevel = 2;

                myExtendedSideview.myPressureCalculator.BitmapResolutionLevel = SBTools.LastMappingLevel;
                myExtendedSideview.ShowMapping = true;
            }
        }

        private void buttonCancelMapping_Click(object sender, System.EventArgs e)
        {

            if (myExtendedSideview != null)
            {
                // Kill stops the mapping thread; the button's DialogResult of Cancel then closes
                // the dialog, and OnFormClosed detaches the handlers.
                myExtendedSideview.myPressureCalculator.Kill();
                myExtendedSideview.ShowMapping = false;
            }
        }

        public ExtendedSideView ExtendedSideview
        {
            set { myExtendedSideview = value; }
            get { return myExtendedSideview; }
        }


    }
}
