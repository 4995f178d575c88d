/*
 * Edits one SingleLobeParameter through a group of controls. Assigning the SingleLobeParameter
 * property subscribes to the parameter's change event, and OnSingleLobeParameterChanged then
 * copies the model's values into the controls; the control event handlers write user edits back
 * into the model. The center combo box and the vertical track bar mirror each other in reverse
 * order, and their handlers write only while that control has focus, so refreshes from the model
 * do not echo back. Labels and lengths follow SBTools' current unit and are refreshed on each unit
 * change.
 */
using BeamWare1;

using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;


namespace BeamWare1
{
	public class EditorLobeParameter : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.GroupBox groupBoxLobeParameter2;
		private System.Windows.Forms.Label label10;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Panel panel3;
		private System.Windows.Forms.Label labelDistanceFromFloor2;
		private System.Windows.Forms.Label labelHeightFromFloor2;
		private Crownwood.Magic.Controls.BorderForControl borderForControlCenter2;
		private System.Windows.Forms.Label label9;

		private System.Windows.Forms.RadioButton radioButtonFocalPoint;
		private System.Windows.Forms.RadioButton radioButtonDegrees;
		private System.Windows.Forms.TextBox textBoxDistanceFromFront;
		private System.Windows.Forms.TextBox textBoxHeightFromFloor;
		private System.Windows.Forms.TextBox textBoxDegrees;
		private System.Windows.Forms.ComboBox comboBoxCenter;
		private System.Windows.Forms.TrackBar trackBarCenter;
		private System.Windows.Forms.ComboBox comboBoxLobeSize;
		private System.Windows.Forms.ComboBox comboBoxRelativeLevel;
		private System.Windows.Forms.Button buttonFocalPointColor;
		public System.Windows.Forms.ComboBox comboBoxHighPassFreq;
		public System.Windows.Forms.Label label1;
		private BeamWare1.SingleLobeParameter mySingleLobeParameter;

		/// <summary> 
		/// Erforderliche Designervariable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public EditorLobeParameter()
		{
			SetStyle(ControlStyles.DoubleBuffer, true);
			SetStyle(ControlStyles.AllPaintingInWmPaint, true);

			//
			// Erforderlich für die Windows Form-Designerunterstützung
			//
			InitializeComponent();

			comboBoxRelativeLevel.BeginUpdate();
			comboBoxRelativeLevel.Items.Clear();
			// Fills 241 entries where index i shows -0.5*i dB, so index 0 is 0.0 and index 240 is
			// -120.0; both the refresh and the selection handler rely on this index-to-level
			// mapping.
			for (int i=0;i<=240;i++)
			{
				comboBoxRelativeLevel.Items.Add(string.Format("{0:F1}",-0.5*i));
			}
			comboBoxRelativeLevel.EndUpdate();

			comboBoxHighPassFreq.BeginUpdate();
			comboBoxHighPassFreq.Items.Clear();
			// Index 0 means no high-pass; the frequencies follow in reverse, so item k (k >= 1) is
			// Frequency[Length - k], e.g. with 10 frequencies item 1 is Frequency[9].
			comboBoxHighPassFreq.Items.Add("Off");
			for (int i=SBTools.Frequency.Length-1; i>=0; i--)
			{
				comboBoxHighPassFreq.Items.Add(SBTools.Frequency[i].ToString());
			}
			comboBoxHighPassFreq.EndUpdate();


			// Places the border one pixel outside the track bar on every side.
			this.borderForControlCenter2.Left = this.trackBarCenter.Left-1; 
			this.borderForControlCenter2.Top = this.trackBarCenter.Top-1; 
			this.borderForControlCenter2.Width = this.trackBarCenter.Width+2; 
			this.borderForControlCenter2.Height = this.trackBarCenter.Height+2;

			// Unit changes re-label the focal point option and redisplay the lengths in the new
			// unit.
			SBTools.UnitChangedEvent += new UnitChangedEventHandler(updateUnits);
			updateUnits();
		}
		private void updateUnits()
		{
			radioButtonFocalPoint.Text = "Focal Point [" + SBTools.GetUnitOfLength() + "]";
			OnSingleLobeParameterChanged();
		}

		public SingleLobeParameter SingleLobeParameter 
		{
			set
			{
				// Unsubscribes from the previous parameter before switching, so its later changes
				// no longer rewrite these controls; assigning null hides the editor.
				if (this.mySingleLobeParameter!=value)
				{
					if (mySingleLobeParameter!=null)
					{
						mySingleLobeParameter.LobeParameterChangedEvent -= new LobeParameterChangedEventHandler(OnSingleLobeParameterChanged);
					}

					this.mySingleLobeParameter = value;	
					this.Visible = !(this.mySingleLobeParameter==null);

					if (this.mySingleLobeParameter!=null)
					{
						this.mySingleLobeParameter.LobeParameterChangedEvent += new LobeParameterChangedEventHandler(OnSingleLobeParameterChanged);
						OnSingleLobeParameterChanged();
					}
				}
			}
			get
			{
				return this.mySingleLobeParameter;
			}
		}
		/// <summary>
		/// Copies the model's values into the controls; it is also called after each text-box
		/// commit to restore the display from the model.
		/// </summary>
		public void OnSingleLobeParameterChanged()
		{
			if (this.mySingleLobeParameter==null) return;
			
			groupBoxLobeParameter2.SuspendLayout();
			
				this.groupBoxLobeParameter2.Text = "Beam Parameters Center "+this.mySingleLobeParameter.Number;

				this.comboBoxCenter.Items.Clear();

			
				bool normalMode = true;

				// Walks up the parent chain to the LineArrayApplication; if none is found, normal
				// (non-engineering) mode is assumed.
				Control candidat = this;
				while (!(candidat is LineArrayApplication) && candidat!=null)
				{
					candidat = candidat.Parent;
				}
			if (candidat is LineArrayApplication)
			{
				normalMode = !((LineArrayApplication)candidat).EngineeringMode;
			}
				
				
				int[] centers = this.mySingleLobeParameter.getAllCenters();
				this.trackBarCenter.Minimum = 0;
				this.trackBarCenter.Maximum = centers.Length-1;

				// Centers are added highest first, so combo index j matches track bar value
				// Count-1-j; with 8 centers, index 0 shows centers[7]+1 and sits at value 7, the
				// top of the vertical bar.
				for (int i=centers.Length-1;i>=0;i--) 
				{
					int c1 = centers[i]+1;

					if (this.mySingleLobeParameter.Array.FixingObject.Key.Contains("SQUARE") &&
						normalMode)
					{
						// For SQUARE fixings in normal mode, one-based centers are labelled in
						// pairs: 1 and 2 give HF1, and 5 and 6 give HF3, so labels can repeat.
						this.comboBoxCenter.Items.Add("HF" + (c1 % 2 == 0 ? (c1 / 2) : ((c1 + 1) / 2)).ToString());
					}
					else
					{
						this.comboBoxCenter.Items.Add(c1.ToString());
					}
				}
				
				//
				// LobeSize
				//
				bool forceRebuild = false;
				
				// The lobe size list is rebuilt only when its count or any item text differs from
				// the model's sizes.
				if (mySingleLobeParameter.LobeSizes.Length!=comboBoxLobeSize.Items.Count)
				{
					forceRebuild = true;
				}
				else
				{
					for (int i=0; i<mySingleLobeParameter.LobeSizes.Length; i++)
					{
						if( mySingleLobeParameter.LobeSizes[i].ToString()!=comboBoxLobeSize.Items[i].ToString() )
						{
							forceRebuild = true;
							break;
						}
					}
				}
				if (forceRebuild)
				{
					comboBoxLobeSize.Items.Clear();
					for (int i=0; i<mySingleLobeParameter.LobeSizes.Length; i++)
					{
						// A size of zero is shown as Uni.
						comboBoxLobeSize.Items.Add(
								mySingleLobeParameter.LobeSizes[i]!=0
								? mySingleLobeParameter.LobeSizes[i].ToString()
								: "Uni"
							);
					}
				}
				// Setting the index raises comboBoxLobeSize_SelectedIndexChanged, which writes the
				// same index back into the model.
				comboBoxLobeSize.SelectedIndex = mySingleLobeParameter.LobeSizeIndex;
				
				int selectedCenter = this.mySingleLobeParameter.BeamCenter + 1;
				this.comboBoxCenter.SelectedItem = (this.mySingleLobeParameter.Array.FixingObject.Key.Contains("SQUARE") && normalMode)
					? ("HF" + (selectedCenter % 2 == 0 ? (selectedCenter / 2) : ((selectedCenter + 1) / 2)).ToString())
					:(selectedCenter.ToString());

			
				// Leaves the track bar alone while the user is dragging it.
				if (!this.trackBarCenter.Focused)
				{
					try
					{
						// If no center item matched, SelectedIndex is -1 and the value exceeds
						// Maximum, so the track bar throws; the catch then selects the top item
						// and writes that center back to the model.
						this.trackBarCenter.Value = this.comboBoxCenter.Items.Count-1-this.comboBoxCenter.SelectedIndex;
					}
					catch
					{
						this.trackBarCenter.Value = this.trackBarCenter.Maximum;
						this.comboBoxCenter.SelectedIndex = 0;
						
						string selCntr = this.comboBoxCenter.SelectedItem.ToString();
						int num = -1;
						if (Int32.TryParse(selCntr, out num))
						{
							selectedCenter = num;
							this.mySingleLobeParameter.BeamCenter = selectedCenter - 1;
						}
						else
						{
							// HF labels fail the integer parse; HFn maps to center 2n when n is
							// even and 2n-1 when odd, e.g. HF3 gives center 5 and BeamCenter 4.
							num = int.Parse(selCntr.Substring(2));
							selectedCenter = (num % 2 == 0 ? (num * 2) : (num * 2 - 1));
							this.mySingleLobeParameter.BeamCenter = selectedCenter - 1;
						}
					}
				}

				radioButtonDegrees.Checked = mySingleLobeParameter.IsAngleControlled;
				radioButtonFocalPoint.Checked = !mySingleLobeParameter.IsAngleControlled;

				// A level of -3.0 dB gives index 6; levels below -120 dB are clamped to the last
				// item.
				comboBoxRelativeLevel.SelectedIndex = (int)Math.Round(Math.Min(240, Math.Abs(this.mySingleLobeParameter.RelativeLevel*2)));
				textBoxDegrees.Text = string.Format("{0:F1}",this.mySingleLobeParameter.BeamAngle);
				// The focal point is kept in meters and shown in the current unit with two
				// decimals.
				textBoxDistanceFromFront.Text = string.Format("{0:F2}",SBTools.ConvertLength(this.mySingleLobeParameter.FocalPoint.X));
				textBoxHeightFromFloor.Text = string.Format("{0:F2}",SBTools.ConvertLength(this.mySingleLobeParameter.FocalPoint.Y));
				buttonFocalPointColor.BackColor = mySingleLobeParameter.FocalPointColor;

				if (this.mySingleLobeParameter.HighPassFrequencyIndex<0)
				{
					comboBoxHighPassFreq.SelectedIndex = 0;
				}
				else
				{
					// This is the inverse of the list order: with 10 frequencies, model index 9
					// selects item 1.
					comboBoxHighPassFreq.SelectedIndex = SBTools.Frequency.Length - this.mySingleLobeParameter.HighPassFrequencyIndex;
				}
				
			groupBoxLobeParameter2.ResumeLayout();
		}
	
		/// <summary> 
		/// Die verwendeten Ressourcen bereinigen.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Vom Komponenten-Designer generierter Code
		/// <summary> 
		/// Erforderliche Methode für die Designerunterstützung. 
		/// Der Inhalt der Methode darf nicht mit dem Code-Editor geändert 
		/// werden.
		/// </summary>
		private void InitializeComponent()
		{
			this.groupBoxLobeParameter2 = new System.Windows.Forms.GroupBox();
			this.buttonFocalPointColor = new System.Windows.Forms.Button();
			this.comboBoxRelativeLevel = new System.Windows.Forms.ComboBox();
			this.label1 = new System.Windows.Forms.Label();
			this.comboBoxHighPassFreq = new System.Windows.Forms.ComboBox();
			this.label10 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.textBoxDistanceFromFront = new System.Windows.Forms.TextBox();
			this.textBoxHeightFromFloor = new System.Windows.Forms.TextBox();
			this.labelDistanceFromFloor2 = new System.Windows.Forms.Label();
			this.labelHeightFromFloor2 = new System.Windows.Forms.Label();
			this.textBoxDegrees = new System.Windows.Forms.TextBox();
			this.comboBoxCenter = new System.Windows.Forms.ComboBox();
			this.trackBarCenter = new System.Windows.Forms.TrackBar();
			this.borderForControlCenter2 = new Crownwood.Magic.Controls.BorderForControl();
			this.comboBoxLobeSize = new System.Windows.Forms.ComboBox();
			this.label9 = new System.Windows.Forms.Label();
			this.panel3 = new System.Windows.Forms.Panel();
			this.radioButtonFocalPoint = new System.Windows.Forms.RadioButton();
			this.radioButtonDegrees = new System.Windows.Forms.RadioButton();
			this.groupBoxLobeParameter2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.trackBarCenter)).BeginInit();
			this.panel3.SuspendLayout();
			this.SuspendLayout();
			// 
			// groupBoxLobeParameter2
			// 
			this.groupBoxLobeParameter2.Controls.Add(this.buttonFocalPointColor);
			this.groupBoxLobeParameter2.Controls.Add(this.comboBoxRelativeLevel);
			this.groupBoxLobeParameter2.Controls.Add(this.label1);
			this.groupBoxLobeParameter2.Controls.Add(this.comboBoxHighPassFreq);
			this.groupBoxLobeParameter2.Controls.Add(this.label10);
			this.groupBoxLobeParameter2.Controls.Add(this.label3);
			this.groupBoxLobeParameter2.Controls.Add(this.textBoxDistanceFromFront);
			this.groupBoxLobeParameter2.Controls.Add(this.textBoxHeightFromFloor);
			this.groupBoxLobeParameter2.Controls.Add(this.labelDistanceFromFloor2);
			this.groupBoxLobeParameter2.Controls.Add(this.labelHeightFromFloor2);
			this.groupBoxLobeParameter2.Controls.Add(this.textBoxDegrees);
			this.groupBoxLobeParameter2.Controls.Add(this.comboBoxCenter);
			this.groupBoxLobeParameter2.Controls.Add(this.trackBarCenter);
			this.groupBoxLobeParameter2.Controls.Add(this.borderForControlCenter2);
			this.groupBoxLobeParameter2.Controls.Add(this.comboBoxLobeSize);
			this.groupBoxLobeParameter2.Controls.Add(this.label9);
			this.groupBoxLobeParameter2.Controls.Add(this.panel3);
			this.groupBoxLobeParameter2.Location = new System.Drawing.Point(0, 0);
			this.groupBoxLobeParameter2.Name = "groupBoxLobeParameter2";
			this.groupBoxLobeParameter2.Size = new System.Drawing.Size(221, 201);
			this.groupBoxLobeParameter2.TabIndex = 73;
			this.groupBoxLobeParameter2.TabStop = false;
			this.groupBoxLobeParameter2.Text = "Beam Parameters Center 2";
			// 
			// buttonFocalPointColor
			// 
			this.buttonFocalPointColor.BackColor = System.Drawing.Color.Red;
			this.buttonFocalPointColor.Location = new System.Drawing.Point(4, 56);
			this.buttonFocalPointColor.Name = "buttonFocalPointColor";
			this.buttonFocalPointColor.Size = new System.Drawing.Size(21, 21);
			this.buttonFocalPointColor.TabIndex = 78;
			this.buttonFocalPointColor.UseVisualStyleBackColor = false;
			this.buttonFocalPointColor.Click += new System.EventHandler(this.buttonFocalPointColor_Click);
			// 
			// comboBoxRelativeLevel
			// 
			this.comboBoxRelativeLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxRelativeLevel.FormattingEnabled = true;
			this.comboBoxRelativeLevel.Location = new System.Drawing.Point(107, 21);
			this.comboBoxRelativeLevel.Name = "comboBoxRelativeLevel";
			this.comboBoxRelativeLevel.Size = new System.Drawing.Size(58, 21);
			this.comboBoxRelativeLevel.TabIndex = 77;
			this.comboBoxRelativeLevel.SelectedIndexChanged += new System.EventHandler(this.comboBoxRelativeLevel_SelectedIndexChanged);
			// 
			// label1
			// 
			this.label1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.label1.Location = new System.Drawing.Point(4, 81);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(98, 20);
			this.label1.TabIndex = 80;
			this.label1.Text = "High-Pass at [Hz]:";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// comboBoxHighPassFreq
			// 
			this.comboBoxHighPassFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxHighPassFreq.FormattingEnabled = true;
			this.comboBoxHighPassFreq.Items.AddRange(new object[] {
            "10000 Hz"});
			this.comboBoxHighPassFreq.Location = new System.Drawing.Point(107, 80);
			this.comboBoxHighPassFreq.Name = "comboBoxHighPassFreq";
			this.comboBoxHighPassFreq.Size = new System.Drawing.Size(57, 21);
			this.comboBoxHighPassFreq.TabIndex = 79;
			this.comboBoxHighPassFreq.SelectedIndexChanged += new System.EventHandler(this.comboBoxHighPassFreq_SelectedIndexChanged);
			// 
			// label10
			// 
			this.label10.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.label10.Location = new System.Drawing.Point(170, 40);
			this.label10.Name = "label10";
			this.label10.Size = new System.Drawing.Size(44, 16);
			this.label10.TabIndex = 76;
			this.label10.Text = "Center";
			this.label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label3
			// 
			this.label3.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.label3.Location = new System.Drawing.Point(4, 20);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(104, 20);
			this.label3.TabIndex = 40;
			this.label3.Text = "Relative Level [dB]:";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// textBoxDistanceFromFront
			// 
			this.textBoxDistanceFromFront.Enabled = false;
			this.textBoxDistanceFromFront.Location = new System.Drawing.Point(107, 171);
			this.textBoxDistanceFromFront.Name = "textBoxDistanceFromFront";
			this.textBoxDistanceFromFront.Size = new System.Drawing.Size(57, 20);
			this.textBoxDistanceFromFront.TabIndex = 64;
			this.textBoxDistanceFromFront.Text = "0";
			this.textBoxDistanceFromFront.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			this.textBoxDistanceFromFront.Leave += new System.EventHandler(this.textBox_Leave);
			// 
			// textBoxHeightFromFloor
			// 
			this.textBoxHeightFromFloor.Enabled = false;
			this.textBoxHeightFromFloor.Location = new System.Drawing.Point(107, 151);
			this.textBoxHeightFromFloor.Name = "textBoxHeightFromFloor";
			this.textBoxHeightFromFloor.Size = new System.Drawing.Size(57, 20);
			this.textBoxHeightFromFloor.TabIndex = 63;
			this.textBoxHeightFromFloor.Text = "0";
			this.textBoxHeightFromFloor.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			this.textBoxHeightFromFloor.Leave += new System.EventHandler(this.textBox_Leave);
			// 
			// labelDistanceFromFloor2
			// 
			this.labelDistanceFromFloor2.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.labelDistanceFromFloor2.Location = new System.Drawing.Point(4, 171);
			this.labelDistanceFromFloor2.Name = "labelDistanceFromFloor2";
			this.labelDistanceFromFloor2.Size = new System.Drawing.Size(104, 20);
			this.labelDistanceFromFloor2.TabIndex = 62;
			this.labelDistanceFromFloor2.Text = "Distance from front:";
			this.labelDistanceFromFloor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// labelHeightFromFloor2
			// 
			this.labelHeightFromFloor2.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.labelHeightFromFloor2.Location = new System.Drawing.Point(4, 151);
			this.labelHeightFromFloor2.Name = "labelHeightFromFloor2";
			this.labelHeightFromFloor2.Size = new System.Drawing.Size(104, 20);
			this.labelHeightFromFloor2.TabIndex = 61;
			this.labelHeightFromFloor2.Text = "Height from floor:";
			this.labelHeightFromFloor2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// textBoxDegrees
			// 
			this.textBoxDegrees.Location = new System.Drawing.Point(107, 107);
			this.textBoxDegrees.Name = "textBoxDegrees";
			this.textBoxDegrees.Size = new System.Drawing.Size(57, 20);
			this.textBoxDegrees.TabIndex = 59;
			this.textBoxDegrees.Text = "0";
			this.textBoxDegrees.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			this.textBoxDegrees.Leave += new System.EventHandler(this.textBox_Leave);
			// 
			// comboBoxCenter
			// 
			this.comboBoxCenter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxCenter.ItemHeight = 13;
			this.comboBoxCenter.Items.AddRange(new object[] {
            "01"});
			this.comboBoxCenter.Location = new System.Drawing.Point(167, 56);
			this.comboBoxCenter.Name = "comboBoxCenter";
			this.comboBoxCenter.Size = new System.Drawing.Size(51, 21);
			this.comboBoxCenter.TabIndex = 75;
			this.comboBoxCenter.SelectedIndexChanged += new System.EventHandler(this.comboBoxCenter_SelectedIndexChanged);
			// 
			// trackBarCenter
			// 
			this.trackBarCenter.BackColor = System.Drawing.SystemColors.Control;
			this.trackBarCenter.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.trackBarCenter.LargeChange = 1;
			this.trackBarCenter.Location = new System.Drawing.Point(171, 81);
			this.trackBarCenter.Maximum = 8;
			this.trackBarCenter.Name = "trackBarCenter";
			this.trackBarCenter.Orientation = System.Windows.Forms.Orientation.Vertical;
			this.trackBarCenter.Size = new System.Drawing.Size(45, 109);
			this.trackBarCenter.TabIndex = 74;
			this.trackBarCenter.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
			this.trackBarCenter.Value = 1;
			this.trackBarCenter.ValueChanged += new System.EventHandler(this.trackBarCenter_ValueChanged);
			// 
			// borderForControlCenter2
			// 
			this.borderForControlCenter2.BackColor = System.Drawing.SystemColors.ControlDark;
			this.borderForControlCenter2.BorderWidth = 2;
			this.borderForControlCenter2.Location = new System.Drawing.Point(170, 80);
			this.borderForControlCenter2.Name = "borderForControlCenter2";
			this.borderForControlCenter2.Size = new System.Drawing.Size(47, 111);
			this.borderForControlCenter2.TabIndex = 73;
			// 
			// comboBoxLobeSize
			// 
			this.comboBoxLobeSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxLobeSize.ItemHeight = 13;
			this.comboBoxLobeSize.Items.AddRange(new object[] {
            "01",
            "02",
            "03",
            "04",
            "05",
            "06",
            "07",
            "08"});
			this.comboBoxLobeSize.Location = new System.Drawing.Point(107, 56);
			this.comboBoxLobeSize.Name = "comboBoxLobeSize";
			this.comboBoxLobeSize.Size = new System.Drawing.Size(57, 21);
			this.comboBoxLobeSize.TabIndex = 72;
			this.comboBoxLobeSize.SelectedIndexChanged += new System.EventHandler(this.comboBoxLobeSize_SelectedIndexChanged);
			// 
			// label9
			// 
			this.label9.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.label9.Location = new System.Drawing.Point(24, 56);
			this.label9.Name = "label9";
			this.label9.Size = new System.Drawing.Size(79, 20);
			this.label9.TabIndex = 71;
			this.label9.Text = "Beam Size [°]:";
			this.label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// panel3
			// 
			this.panel3.Controls.Add(this.radioButtonFocalPoint);
			this.panel3.Controls.Add(this.radioButtonDegrees);
			this.panel3.Location = new System.Drawing.Point(4, 103);
			this.panel3.Name = "panel3";
			this.panel3.Size = new System.Drawing.Size(120, 48);
			this.panel3.TabIndex = 66;
			// 
			// radioButtonFocalPoint
			// 
			this.radioButtonFocalPoint.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.radioButtonFocalPoint.Location = new System.Drawing.Point(4, 28);
			this.radioButtonFocalPoint.Name = "radioButtonFocalPoint";
			this.radioButtonFocalPoint.Size = new System.Drawing.Size(100, 20);
			this.radioButtonFocalPoint.TabIndex = 62;
			this.radioButtonFocalPoint.Text = "Focal Point [ft]";
			// 
			// radioButtonDegrees
			// 
			this.radioButtonDegrees.Checked = true;
			this.radioButtonDegrees.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.radioButtonDegrees.Location = new System.Drawing.Point(4, 4);
			this.radioButtonDegrees.Name = "radioButtonDegrees";
			this.radioButtonDegrees.Size = new System.Drawing.Size(104, 20);
			this.radioButtonDegrees.TabIndex = 61;
			this.radioButtonDegrees.TabStop = true;
			this.radioButtonDegrees.Text = "Beam Angle [°]:";
			this.radioButtonDegrees.CheckedChanged += new System.EventHandler(this.radioButtonDegrees_CheckedChanged);
			// 
			// EditorLobeParameter
			// 
			this.Controls.Add(this.groupBoxLobeParameter2);
			this.Name = "EditorLobeParameter";
			this.Size = new System.Drawing.Size(224, 204);
			this.groupBoxLobeParameter2.ResumeLayout(false);
			this.groupBoxLobeParameter2.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.trackBarCenter)).EndInit();
			this.panel3.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		
		#region Events

		private void textBox_KeyPress(object sender, System.Windows.Forms.KeyPressEventArgs e)
		{
			// Enter commits the box as if focus had left it, and the key is swallowed.
			if (e.KeyChar == '\r') 
			{
				this.textBox_Leave(sender, null);
				e.Handled = true;
			}
		}

		/// <summary>
		/// Commits a text box: it normalizes the decimal separator, caps the text at 12 characters,
		/// and writes to the model only when the text differs from the formatted model value. A
		/// parse error shows a message; the refresh in finally then restores the boxes from the
		/// model.
		/// </summary>
		private void textBox_Leave(object sender, System.EventArgs e)
		{
			if (this.mySingleLobeParameter!=null)
			{	
				try
				{
					TextBox myBox = (TextBox) sender;
					myBox.Text = SBTools.correctDecimalSeparator(myBox.Text);
					if (myBox.Text.Length > 12) myBox.Text = myBox.Text.Substring(0,12);

					if (sender.Equals(this.textBoxDegrees))
					{
						if ( myBox.Text!= String.Format("{0:F1}",this.mySingleLobeParameter.BeamAngle))
						{
							this.mySingleLobeParameter.BeamAngle = System.Single.Parse(myBox.Text);
						}
					}
					else if (sender.Equals(this.textBoxDistanceFromFront) || 
							sender.Equals(this.textBoxHeightFromFloor))
					{
						// Both focal point boxes are parsed together, since the model takes one
						// point, converted back to meters.
						if (this.textBoxDistanceFromFront.Text !=String.Format("{0:F2}",SBTools.ConvertLength(this.mySingleLobeParameter.FocalPoint.X)) ||
							this.textBoxHeightFromFloor.Text !=String.Format("{0:F2}",SBTools.ConvertLength(this.mySingleLobeParameter.FocalPoint.Y)))
						{
							float x = SBTools.ConvertToMeter(float.Parse(this.textBoxDistanceFromFront.Text));
							float y = SBTools.ConvertToMeter(float.Parse(this.textBoxHeightFromFloor.Text));
							this.mySingleLobeParameter.FocalPoint = new PointF(x, y);
						}
					}
				}
				catch(Exception ex)
				{
					MessageBox.Show("User-Error in System Definition! "+ex.Message, LineArrayApplication.MESSAGEBOXTITLE);
				}
				finally
				{
					OnSingleLobeParameterChanged();
				}
			}
		}
		private void comboBoxLobeSize_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (this.mySingleLobeParameter!=null)
			{
				this.mySingleLobeParameter.LobeSizeIndex = comboBoxLobeSize.SelectedIndex;
			}

		}
		private void comboBoxCenter_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (this.mySingleLobeParameter!=null)
			{
				// Acts only on a user selection; a programmatic selection during a refresh has no
				// focus and writes nothing.
				if (this.comboBoxCenter.Focused)
				{
					this.trackBarCenter.Value = this.comboBoxCenter.Items.Count-1-this.comboBoxCenter.SelectedIndex;
			
					bool normalMode = true;

					Control candidat = this;
					while (!(candidat is LineArrayApplication) && candidat!=null)
					{
						candidat = candidat.Parent;
					}
					if (candidat is LineArrayApplication)
					{
						normalMode = !((LineArrayApplication)candidat).EngineeringMode;
					}
					
					
					if (this.mySingleLobeParameter.Array.FixingObject.Key.Contains("SQUARE") &&
						normalMode)
					{
						// Strips the HF prefix and maps back as in the refresh, e.g. HF2 gives
						// center 4 and BeamCenter 3.
						int selectedCenter = int.Parse(this.comboBoxCenter.SelectedItem.ToString().Substring(2));
						this.mySingleLobeParameter.BeamCenter = 
							(selectedCenter % 2 == 0 ? (selectedCenter * 2) : (selectedCenter * 2 - 1)) - 1;
					}
					else
					{
						this.mySingleLobeParameter.BeamCenter 
							= (int.Parse(this.comboBoxCenter.SelectedItem.ToString()) - 1);
					}
				}
			}
		}
		private void trackBarCenter_ValueChanged(object sender, System.EventArgs e)
		{
			if (this.mySingleLobeParameter!=null)
			{
				if (this.trackBarCenter.Focused)
				{
					// Converts the track bar value back to a combo index, with the top of the bar
					// being index 0.
					this.comboBoxCenter.SelectedIndex = this.trackBarCenter.Maximum - this.trackBarCenter.Value;

					bool normalMode = true;

					Control candidat = this;
					while (!(candidat is LineArrayApplication) && candidat!=null)
					{
						candidat = candidat.Parent;
					}
					if (candidat is LineArrayApplication)
					{
						normalMode = !((LineArrayApplication)candidat).EngineeringMode;
					}
					
					if (this.mySingleLobeParameter.Array.FixingObject.Key.Contains("SQUARE") &&
						normalMode)
					{
						int selectedCenter = int.Parse(this.comboBoxCenter.SelectedItem.ToString().Substring(2));
						this.mySingleLobeParameter.BeamCenter = 
							(selectedCenter % 2 == 0 ? (selectedCenter * 2) : (selectedCenter * 2 - 1)) - 1;
					}
					else
					{
						this.mySingleLobeParameter.BeamCenter 
							= (int.Parse(this.comboBoxCenter.SelectedItem.ToString()) - 1);
					}
				}
			}
		}

		private void radioButtonDegrees_CheckedChanged(object sender, System.EventArgs e)
		{
			if (this.mySingleLobeParameter!=null)
			{
				// Angle mode enables only the angle box; focal point mode enables the two length
				// boxes.
				this.textBoxDegrees.Enabled = radioButtonDegrees.Checked;
				this.textBoxDistanceFromFront.Enabled = !radioButtonDegrees.Checked;
				this.textBoxHeightFromFloor.Enabled = !radioButtonDegrees.Checked;
				this.mySingleLobeParameter.IsAngleControlled = this.radioButtonDegrees.Checked;
			}
		}

		private void comboBoxRelativeLevel_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Index 6 stores -3.0 dB.
			mySingleLobeParameter.RelativeLevel = -0.5f * comboBoxRelativeLevel.SelectedIndex;
		}

		private void buttonFocalPointColor_Click(object sender, System.EventArgs e)
		{
			ColorDialog cd = new ColorDialog();
			cd.Color = mySingleLobeParameter.FocalPointColor;
			
			// The model and the button color change only when the dialog is confirmed.
			if (cd.ShowDialog(this)==DialogResult.OK)
			{
				mySingleLobeParameter.FocalPointColor = cd.Color;
				buttonFocalPointColor.BackColor = cd.Color;
			}
		}

		private void comboBoxHighPassFreq_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (comboBoxHighPassFreq.SelectedIndex==0)
			{
				// Item 0, Off, is stored as -1, which the refresh maps back to item 0.
				mySingleLobeParameter.HighPassFrequencyIndex = -1;
			}
			else
			{
				mySingleLobeParameter.HighPassFrequencyIndex = SBTools.Frequency.Length - comboBoxHighPassFreq.SelectedIndex;
			}
		}
		#endregion
	}
}
