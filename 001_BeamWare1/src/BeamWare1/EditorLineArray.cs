/*
 * A WinForms user control that edits one line array. It shows and edits the setup type, pick
 * position, cradle angle, beam count, the first beam's size, center, high-pass, angle or focal
 * point, and the pre-EQ areas. registerLineArray attaches the control to a LineArray and
 * subscribes to its side-view and lobe-parameter change events, both of which lead to updateData,
 * which copies model values into the controls. Each control's handler writes its edited value into
 * myLineArray or into its first lobe. Text boxes commit on Enter or on leaving and then refresh
 * from the model; beams after the first are edited by 15 EditorLobeParameter controls built in the
 * constructor and bound in updateData.
 */
#region Using Directives

using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Collections.Generic;

#endregion

namespace BeamWare1
{
    public class EditorLineArray : UserControl
    {
        #region Constructor

        public EditorLineArray()
        {
            // Double buffering with all painting done in WM_PAINT reduces flicker when the many
            // child controls are redrawn.
            this.SetStyle(ControlStyles.DoubleBuffer, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);

            // The list must exist before the loop below fills it, and before any updateData call
            // indexes into it.
            this.groupBoxLobeParameters = new List<EditorLobeParameter>();

            InitializeComponent();

            // The setup handler is attached only when DesignMode reports false, so the designer
            // never runs model code that needs a registered array.
            if (!this.DesignMode)
            {
                this.comboBoxSetup.ComboBox.SelectedIndexChanged += new System.EventHandler(this.comboBoxFixingObject_SelectedIndexChanged);
            }

            // Layout is suspended while 15 controls are added, so the panel lays out once at
            // ResumeLayout instead of once per control.
            this.panelBeamParameters.SuspendLayout();
            for (int i = 0; i < 15; ++i)
            {
                EditorLobeParameter editor = new EditorLobeParameter();
                // The editors are stacked under the first beam's group box, with a 2-pixel gap
                // between them. With the box at y 3 and height 176 its bottom is 179, so editor 0
                // sits at 181 and editor 1 at 181 plus the editor height plus 2.
                editor.Location = new Point(this.groupBoxLobeParameter1.Left, this.groupBoxLobeParameter1.Bottom + 2 + (editor.Height + 2) * i);
                editor.Anchor = this.groupBoxLobeParameter1.Anchor;
                // Editor i is later bound to Lobes[i + 1], because lobe 0 is edited by
                // groupBoxLobeParameter1 itself.
                this.groupBoxLobeParameters.Add(editor);
                this.panelBeamParameters.Controls.Add(editor);
                editor.BringToFront();
            }

            // No lobe is bound yet, so this hides every editor whose SingleLobeParameter is still
            // null.
            for (int i = 0; i < 15; ++i)
                this.groupBoxLobeParameters[i].Visible = (this.groupBoxLobeParameters[i].SingleLobeParameter != null);

            this.comboBoxHighPassFreq.BeginUpdate();
            this.comboBoxHighPassFreq.Items.Clear();
            // Index 0 of the high-pass list means no filter. The handler and updateData both rely
            // on this offset of one.
            this.comboBoxHighPassFreq.Items.Add("Off");
            // Frequencies are listed from the last entry of SBTools.Frequency down to the first.
            // With 10 frequencies, combo index 1 holds Frequency[9] and index 10 holds
            // Frequency[0], which is why the index is converted as Length minus index elsewhere.
            for (int x = SBTools.Frequency.Length - 1; x >= 0; --x)
            {
                this.comboBoxHighPassFreq.Items.Add(SBTools.Frequency[x].ToString());
            }
            this.comboBoxHighPassFreq.EndUpdate();

            this.panelBeamParameters.ResumeLayout();

            // The border control frames the track bar with a 1-pixel margin on every side. A track
            // bar at (171, 57) sized 45 by 107 gives a border at (170, 56) sized 47 by 109.
            this.borderForControlCenter1.Left = this.trackBarCenter1.Left - 1;
            this.borderForControlCenter1.Top = this.trackBarCenter1.Top - 1;
            this.borderForControlCenter1.Width = this.trackBarCenter1.Width + 2;
            this.borderForControlCenter1.Height = this.trackBarCenter1.Height + 2;

            // Only the unit labels are refreshed on a unit change. Values shown in converted units
            // are refreshed through OnUnitChanged.
            SBTools.UnitChangedEvent += new UnitChangedEventHandler(updateUnits);
        }

        #endregion

        #region Members

        /// <summary>
        /// Stays null until registerLineArray is called. Most event handlers below dereference it
        /// without a null check, so they must not fire before registration.
        /// </summary>
        public LineArray myLineArray = null;
        /// <summary>
        /// Holds exactly the 15 editors created in the constructor; updateData indexes 0 to 14
        /// directly.
        /// </summary>
        public List<EditorLobeParameter> groupBoxLobeParameters;
        private bool autoUpdateDisabled = false;

        #endregion

        /// <summary>
        /// While true, updateData does nothing except the enabling and high-pass checks at its end.
        /// Setting it back to false calls updateData once, so the controls catch up with any model
        /// changes made meanwhile.
        /// </summary>
        public bool AutoUpdateDisabled
        {
            get { return this.autoUpdateDisabled; }
            set
            {
                // Assigning the current value again is ignored and does not trigger a refresh.
                if (this.autoUpdateDisabled != value)
                {
                    this.autoUpdateDisabled = value;
                    if (!this.autoUpdateDisabled)
                        this.updateData();
                }
            }
        }

        #region Public methods

        /// <summary>
        /// Moves the control to another array. aLineArray must not be null, because it is
        /// dereferenced right after assignment.
        /// </summary>
        public void registerLineArray(LineArray aLineArray)
        {
            // The handlers are removed from the old array first, so it no longer drives this
            // control. Any exception during removal is ignored.
            if (this.myLineArray != null)
            {
                try
                {
                    this.myLineArray.SideViewChangedEvent -= this.OnLineArrayChanged;
                    this.myLineArray.LobeParameter.LobeParameterChangedEvent -= this.updateData;
                }
                catch { }
            }

            this.myLineArray = aLineArray;
            this.myLineArray.SideViewChangedEvent += this.OnLineArrayChanged;
            // The controls are filled before the lobe-parameter subscription is added, so the
            // refresh here is not triggered a second time by that event.
            this.updateData();
            this.updateUnits();
            this.myLineArray.LobeParameter.LobeParameterChangedEvent += this.updateData;
        }

        /// <summary>
        /// Rewrites the labels that show the length unit taken from SBTools.GetUnitOfLength.
        /// </summary>
        void updateUnits()
        {
            this.labelPosition.Text = "Position [" + SBTools.GetUnitOfLength() + "]:";
            this.radioButtonFocalPoint1.Text = "Focal Point [" + SBTools.GetUnitOfLength() + "]";
        }

        public void OnLineArrayChanged(BwBase.BeamWare1.ISideView sender)
        {
            this.updateData();
        }

        /// <summary>
        /// Rebuilds the setup list only when it is missing, its count differs from
        /// Katalog.FixingObjectTypeCount, or its text no longer matches the array's current fixing
        /// object type; otherwise the existing items are kept.
        /// </summary>
        public void updateComboBoxFrame()
        {
            if (this.comboBoxSetup.ComboBox.Items == null || this.comboBoxSetup.ComboBox.Items.Count != Katalog.FixingObjectTypeCount || this.comboBoxSetup.Text != this.myLineArray.FixingObject.FixingObjectType.ToString())
            {
                this.comboBoxSetup.ComboBox.Items.Clear();
                for (int i = 0; i < Katalog.FixingObjectTypeCount; ++i)
                {
                    this.comboBoxSetup.ComboBox.Items.Add(Katalog.GetFixingObjectTypeAt(i));
                }

                // Setting the text after refilling selects the entry that matches the array's
                // fixing object type.
                this.comboBoxSetup.Text = this.myLineArray.FixingObject.FixingObjectType.ToString();
            }
        }

        /// <summary>
        /// Copies the model into every control. It runs from registration, from model change
        /// events, after each text commit, and when auto-update is turned back on.
        /// </summary>
        public void updateData()
        {
            if (this.myLineArray != null && !this.AutoUpdateDisabled)
            {
                this.updateComboBoxFrame();

                // The beam-count list offers one entry per two centers. With 16 centers it holds
                // "1" to "8", and it is rebuilt only when that count changes.
                if (this.comboBoxLobeCount.Items.Count != this.myLineArray.LobeParameter.NumberOfCenters / 2)
                {
                    this.comboBoxLobeCount.Items.Clear();
                    for (int i = 0; i < this.myLineArray.LobeParameter.NumberOfCenters / 2; ++i)
                    {
                        this.comboBoxLobeCount.Items.Add("" + (i + 1));
                    }
                }

                // The list is one-based, so a LobeCount of 3 selects index 2.
                this.comboBoxLobeCount.SelectedIndex = this.myLineArray.LobeParameter.LobeCount - 1;

                // The X box shows Position.Y and the Y box shows Position.Z, both converted to the
                // current length unit with two decimals.
                this.textBoxPickX.Text = string.Format("{0:F2}", SBTools.ConvertLength(this.myLineArray.Position.Y));
                this.textBoxPickY.Text = string.Format("{0:F2}", SBTools.ConvertLength(this.myLineArray.Position.Z));

                this.textBoxAngleFixing.Text = string.Format("{0:F1}", this.myLineArray.CradleAngle);

                this.panelBeamParameters.SuspendLayout();

                // Editor i gets lobe i + 1 while that lobe exists; all other editors are unbound.
                // With LobeCount 3, editors 0 and 1 get lobes 1 and 2, and editors 2 to 14 get
                // null.
                for (int i = 0; i < 15; ++i)
                {
                    if (i < this.myLineArray.LobeParameter.LobeCount - 1)
                    {
                        this.groupBoxLobeParameters[i].SingleLobeParameter = this.myLineArray.LobeParameter.Lobes[i + 1];
                        this.groupBoxLobeParameters[i].OnSingleLobeParameterChanged();
                    }
                    else
                    {
                        this.groupBoxLobeParameters[i].SingleLobeParameter = null;
                    }
                }

                // The size list is compared item by item as text, and it is rebuilt only when the
                // count or any entry differs.
                int[] sizes = this.myLineArray.LobeParameter.LobeSizes;
                bool update = false;
                if (sizes.Length != this.comboBoxLobeSize1.Items.Count)
                {
                    update = true;
                }
                else
                {
                    for (int i = 0; i < sizes.Length; ++i)
                    {
                        if (!sizes[i].ToString().Equals(this.comboBoxLobeSize1.Items[i].ToString()))
                        {
                            update = true;
                            break;
                        }
                    }
                }

                if (update)
                {
                    this.comboBoxLobeSize1.Items.Clear();
                    for (int i = 0; i < sizes.Length; ++i)
                    {
                        // A size of 0 is shown as "Uni"; every other size is shown as its number.
                        this.comboBoxLobeSize1.Items.Add(((sizes[i] != 0) ? "" + sizes[i] : "Uni"));
                    }
                }

                // Everything below reads Lobes[0], so it runs only when at least one lobe exists.
                if (this.myLineArray.LobeParameter.LobeCount > 0)
                {
                    this.comboBoxLobeSize1.SelectedIndex = this.myLineArray.LobeParameter.Lobes[0].LobeSizeIndex;

                    // A negative high-pass index means the filter is off and selects "Off".
                    // Otherwise the index is mirrored: with 10 frequencies, index 9 selects combo
                    // entry 1.
                    if (this.myLineArray.LobeParameter.Lobes[0].HighPassFrequencyIndex < 0)
                    {
                        this.comboBoxHighPassFreq.SelectedIndex = 0;
                    }
                    else
                    {
                        this.comboBoxHighPassFreq.SelectedIndex = SBTools.Frequency.Length - this.myLineArray.LobeParameter.Lobes[0].HighPassFrequencyIndex;
                    }

                    // The parent chain is walked up to the LineArrayApplication. The flag is true
                    // when no such ancestor exists, or when the ancestor's EngineeringMode is
                    // false.
                    bool engineeringMode = true;
                    Control c = this;
                    while (!(c is LineArrayApplication) && c != null)
                        c = c.Parent;

                    if (c is LineArrayApplication)
                    {
                        engineeringMode = !((LineArrayApplication)c).EngineeringMode;
                    }

                    // The centers are listed in reverse, so combo index 0 holds the highest center
                    // and track bar value 0 matches the last combo entry.
                    this.comboBoxCenter1.Items.Clear();
                    int[] allCenters = this.myLineArray.LobeParameter.Lobes[0].getAllCenters();
                    this.trackBarCenter1.Minimum = 0;
                    this.trackBarCenter1.Maximum = allCenters.Length - 1;

                    for (int i = allCenters.Length - 1; i >= 0; --i)
                    {
                        int number = allCenters[i] + 1;
                        // For setups whose fixing-object key contains "SQUARE", and while the flag
                        // is set, centers are labelled in HF pairs. One-based center 3 and center
                        // 4 both read "HF2", and center 1 reads "HF1".
                        if (this.myLineArray.LobeParameter.Array.FixingObject.Key.Contains("SQUARE") && engineeringMode)
                        {
                            this.comboBoxCenter1.Items.Add("HF" + ((number % 2 == 0) ? number / 2 : (number + 1) / 2));
                        }
                        else
                        {
                            this.comboBoxCenter1.Items.Add("" + number);
                        }
                    }

                    int no = this.myLineArray.LobeParameter.Lobes[0].BeamCenter + 1;
                    // The selection is made by label text, so two centers sharing one HF label
                    // select the first matching entry.
                    this.comboBoxCenter1.SelectedItem = (this.myLineArray.LobeParameter.Array.FixingObject.Key.Contains("SQUARE") && engineeringMode)
                        ? "HF" + ((no % 2 == 0) ? no / 2 : (no + 1) / 2)
                        : "" + no;

                    // While the user is moving the track bar, its value is left alone, so a
                    // refresh during the drag does not move it back.
                    if (!this.trackBarCenter1.Focused)
                    {
                        try
                        {
                            // The track value mirrors the combo index. With 9 items and index 2
                            // selected, the value is 6. If the assignment throws, for example when
                            // no label matched the selection, the catch block falls back to the
                            // first entry.
                            this.trackBarCenter1.Value = this.comboBoxCenter1.Items.Count - 1 - this.comboBoxCenter1.SelectedIndex;
                        }
                        catch
                        {
                            // Fallback: the track bar goes to its top and the combo to index 0.
                            // The beam center stored in the model is then set to match that entry.
                            this.trackBarCenter1.Value = this.trackBarCenter1.Maximum;
                            this.comboBoxCenter1.SelectedIndex = 0;
                            string txt = this.comboBoxCenter1.SelectedItem.ToString();
                            int c2 = -1;
                            if (int.TryParse(txt, out c2))
                            {
                                no = c2;
                                this.myLineArray.LobeParameter.Lobes[0].BeamCenter = no - 1;
                            }
                            else
                            {
                                // Reverses the HF label. After "HF" is stripped, an even k gives
                                // center 2k and an odd k gives center 2k - 1, so "HF2" maps to 4
                                // and is stored as BeamCenter 3.
                                c2 = int.Parse(txt.Substring(2));
                                no = (c2 % 2 == 0) ? c2 * 2 : c2 * 2 - 1;
                                this.myLineArray.LobeParameter.Lobes[0].BeamCenter = no - 1;
                            }
                        }
                    }

                    // Both radio buttons are set explicitly, so the enabled state of the angle and
                    // focal-point boxes follows from their CheckedChanged handler.
                    this.radioButtonDegrees1.Checked = this.myLineArray.LobeParameter.Lobes[0].IsAngleControlled;
                    this.radioButtonFocalPoint1.Checked = !this.myLineArray.LobeParameter.Lobes[0].IsAngleControlled;

                    this.textBoxDegrees1.Text = string.Format("{0:F1}", this.myLineArray.LobeParameter.Lobes[0].BeamAngle);
                    // Focal point X fills the distance-from-front box and Y fills the
                    // height-from-floor box, both in the current length unit.
                    this.textBoxDistanceFromFront1.Text = string.Format("{0:F2}", SBTools.ConvertLength(this.myLineArray.LobeParameter.Lobes[0].FocalPoint.X));
                    this.textBoxHeightFromFloor1.Text = string.Format("{0:F2}", SBTools.ConvertLength(this.myLineArray.LobeParameter.Lobes[0].FocalPoint.Y));

                    this.labelLobeShape.Text = "Beams:";

                    this.comboBoxLobeCount.Visible = true;

                    this.buttonFocalPointColor.BackColor = this.myLineArray.LobeParameter.Lobes[0].FocalPointColor;

                    // Each pre-EQ checkbox reflects whether its zero-based area index is in
                    // PreEQAreas. Setting them raises their CheckedChanged handler, which keeps
                    // the list unchanged when the states already agree.
                    this.checkBoxPreEQ1.Checked = this.myLineArray.PreEQAreas.Contains(0);
                    this.checkBoxPreEQ2.Checked = this.myLineArray.PreEQAreas.Contains(1);
                    this.checkBoxPreEQ3.Checked = this.myLineArray.PreEQAreas.Contains(2);
                }
            }

            // This runs even while auto-update is disabled, so the first beam's box is always
            // disabled when there are no lobes.
            if (this.myLineArray != null)
                this.groupBoxLobeParameter1.Enabled = (this.myLineArray.LobeParameter.LobeCount > 0);

            this.panelBeamParameters.ResumeLayout();

            // The one-beam rule between pre-EQ and high-pass is enforced after every refresh.
            if (this.myLineArray != null)
                this.checkPreEQAndHighPassForOneBeam();
        }

        #endregion

        #region InitializeComponent

        /// <summary>
        /// Disposes the designer component container, which owns the tooltip, along with the base
        /// control.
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
		
        /// <summary>
        /// Creates the designer layout and wires every handler. Those handlers write to
        /// myLineArray, so they assume an array has been registered before the user interacts.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.panel1 = new System.Windows.Forms.Panel();
            this.groupBoxPreEQ = new System.Windows.Forms.GroupBox();
            this.checkBoxPreEQ3 = new System.Windows.Forms.CheckBox();
            this.checkBoxPreEQ2 = new System.Windows.Forms.CheckBox();
            this.checkBoxPreEQ1 = new System.Windows.Forms.CheckBox();
            this.label1 = new System.Windows.Forms.Label();
            this.comboBoxArrays = new System.Windows.Forms.ComboBox();
            this.comboBoxSetup = new SBComboTextBox();
            this.panelBeamParameters = new System.Windows.Forms.Panel();
            this.groupBoxLobeParameter1 = new System.Windows.Forms.GroupBox();
            this.comboBoxHighPassFreq = new System.Windows.Forms.ComboBox();
            this.label3 = new System.Windows.Forms.Label();
            this.buttonFocalPointColor = new System.Windows.Forms.Button();
            this.comboBoxCenter1 = new System.Windows.Forms.ComboBox();
            this.panel2 = new System.Windows.Forms.Panel();
            this.radioButtonFocalPoint1 = new System.Windows.Forms.RadioButton();
            this.radioButtonDegrees1 = new System.Windows.Forms.RadioButton();
            this.textBoxDistanceFromFront1 = new System.Windows.Forms.TextBox();
            this.textBoxHeightFromFloor1 = new System.Windows.Forms.TextBox();
            this.label8 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.textBoxDegrees1 = new System.Windows.Forms.TextBox();
            this.trackBarCenter1 = new System.Windows.Forms.TrackBar();
            this.borderForControlCenter1 = new Crownwood.Magic.Controls.BorderForControl();
            this.label4 = new System.Windows.Forms.Label();
            this.comboBoxLobeSize1 = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.buttonAutoFocus = new System.Windows.Forms.Button();
            this.textBoxAngleFixing = new System.Windows.Forms.TextBox();
            this.labelRemainingHelper1 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this.textBoxPickY = new System.Windows.Forms.TextBox();
            this.label6 = new System.Windows.Forms.Label();
            this.textBoxPickX = new System.Windows.Forms.TextBox();
            this.label7 = new System.Windows.Forms.Label();
            this.labelPosition = new System.Windows.Forms.Label();
            this.comboBoxLobeCount = new System.Windows.Forms.ComboBox();
            this.labelLobeShape = new System.Windows.Forms.Label();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.panel1.SuspendLayout();
            this.groupBoxPreEQ.SuspendLayout();
            this.panelBeamParameters.SuspendLayout();
            this.groupBoxLobeParameter1.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarCenter1)).BeginInit();
            this.SuspendLayout();
            //
            // panel1
            //
            this.panel1.AutoScroll = true;
            this.panel1.AutoScrollMinSize = new System.Drawing.Size(221, 340);
            this.panel1.Controls.Add(this.groupBoxPreEQ);
            this.panel1.Controls.Add(this.label1);
            this.panel1.Controls.Add(this.comboBoxArrays);
            this.panel1.Controls.Add(this.comboBoxSetup);
            this.panel1.Controls.Add(this.panelBeamParameters);
            this.panel1.Controls.Add(this.buttonAutoFocus);
            this.panel1.Controls.Add(this.textBoxAngleFixing);
            this.panel1.Controls.Add(this.labelRemainingHelper1);
            this.panel1.Controls.Add(this.label12);
            this.panel1.Controls.Add(this.textBoxPickY);
            this.panel1.Controls.Add(this.label6);
            this.panel1.Controls.Add(this.textBoxPickX);
            this.panel1.Controls.Add(this.label7);
            this.panel1.Controls.Add(this.labelPosition);
            this.panel1.Controls.Add(this.comboBoxLobeCount);
            this.panel1.Controls.Add(this.labelLobeShape);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Font = new System.Drawing.Font("Microsoft Sans Serif", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(221, 537);
            this.panel1.TabIndex = 28;
            //
            // groupBoxPreEQ
            //
            this.groupBoxPreEQ.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.groupBoxPreEQ.Controls.Add(this.checkBoxPreEQ3);
            this.groupBoxPreEQ.Controls.Add(this.checkBoxPreEQ2);
            this.groupBoxPreEQ.Controls.Add(this.checkBoxPreEQ1);
            this.groupBoxPreEQ.Location = new System.Drawing.Point(12, 135);
            this.groupBoxPreEQ.Name = "groupBoxPreEQ";
            this.groupBoxPreEQ.Size = new System.Drawing.Size(198, 41);
            this.groupBoxPreEQ.TabIndex = 1012;
            this.groupBoxPreEQ.TabStop = false;
            this.groupBoxPreEQ.Text = "Normalize Beam EQ";
            //
            // checkBoxPreEQ3
            //
            this.checkBoxPreEQ3.AutoSize = true;
            this.checkBoxPreEQ3.Location = new System.Drawing.Point(134, 19);
            this.checkBoxPreEQ3.Name = "checkBoxPreEQ3";
            this.checkBoxPreEQ3.Size = new System.Drawing.Size(57, 17);
            this.checkBoxPreEQ3.TabIndex = 2;
            this.checkBoxPreEQ3.Tag = "2";
            this.checkBoxPreEQ3.Text = "Area 3";
            this.checkBoxPreEQ3.UseVisualStyleBackColor = true;
            this.checkBoxPreEQ3.CheckedChanged += new System.EventHandler(this.checkBoxPreEQ_CheckedChanged);
            //
            // checkBoxPreEQ2
            //
            this.checkBoxPreEQ2.AutoSize = true;
            this.checkBoxPreEQ2.Location = new System.Drawing.Point(71, 19);
            this.checkBoxPreEQ2.Name = "checkBoxPreEQ2";
            this.checkBoxPreEQ2.Size = new System.Drawing.Size(57, 17);
            this.checkBoxPreEQ2.TabIndex = 1;
            this.checkBoxPreEQ2.Tag = "1";
            this.checkBoxPreEQ2.Text = "Area 2";
            this.checkBoxPreEQ2.UseVisualStyleBackColor = true;
            this.checkBoxPreEQ2.CheckedChanged += new System.EventHandler(this.checkBoxPreEQ_CheckedChanged);
            //
            // checkBoxPreEQ1
            //
            this.checkBoxPreEQ1.AutoSize = true;
            this.checkBoxPreEQ1.Location = new System.Drawing.Point(8, 19);
            this.checkBoxPreEQ1.Name = "checkBoxPreEQ1";
            this.checkBoxPreEQ1.Size = new System.Drawing.Size(57, 17);
            this.checkBoxPreEQ1.TabIndex = 0;
            this.checkBoxPreEQ1.Tag = "0";
            this.checkBoxPreEQ1.Text = "Area 1";
            this.checkBoxPreEQ1.UseVisualStyleBackColor = true;
            this.checkBoxPreEQ1.CheckedChanged += new System.EventHandler(this.checkBoxPreEQ_CheckedChanged);
            //
            // label1
            //
            this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.label1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label1.Location = new System.Drawing.Point(13, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(48, 20);
            this.label1.TabIndex = 1011;
            this.label1.Text = "Array:";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.label1.Visible = false;
            //
            // comboBoxArrays
            //
            this.comboBoxArrays.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.comboBoxArrays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxArrays.FormattingEnabled = true;
            this.comboBoxArrays.Location = new System.Drawing.Point(67, 8);
            this.comboBoxArrays.Name = "comboBoxArrays";
            this.comboBoxArrays.Size = new System.Drawing.Size(141, 21);
            this.comboBoxArrays.TabIndex = 1010;
            this.comboBoxArrays.Visible = false;
            //
            // comboBoxSetup
            //
            this.comboBoxSetup.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.comboBoxSetup.AsComboBox = true;
            this.comboBoxSetup.BackColor = System.Drawing.SystemColors.Window;
            this.comboBoxSetup.Location = new System.Drawing.Point(67, 35);
            this.comboBoxSetup.Name = "comboBoxSetup";
            this.comboBoxSetup.Size = new System.Drawing.Size(141, 21);
            this.comboBoxSetup.TabIndex = 0;
            //
            // panelBeamParameters
            //
            this.panelBeamParameters.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.panelBeamParameters.AutoScroll = true;
            this.panelBeamParameters.Controls.Add(this.groupBoxLobeParameter1);
            this.panelBeamParameters.Location = new System.Drawing.Point(0, 212);
            this.panelBeamParameters.MinimumSize = new System.Drawing.Size(221, 180);
            this.panelBeamParameters.Name = "panelBeamParameters";
            this.panelBeamParameters.Size = new System.Drawing.Size(221, 328);
            this.panelBeamParameters.TabIndex = 1009;
            //
            // groupBoxLobeParameter1
            //
            this.groupBoxLobeParameter1.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.groupBoxLobeParameter1.Controls.Add(this.comboBoxHighPassFreq);
            this.groupBoxLobeParameter1.Controls.Add(this.label3);
            this.groupBoxLobeParameter1.Controls.Add(this.buttonFocalPointColor);
            this.groupBoxLobeParameter1.Controls.Add(this.comboBoxCenter1);
            this.groupBoxLobeParameter1.Controls.Add(this.panel2);
            this.groupBoxLobeParameter1.Controls.Add(this.textBoxDistanceFromFront1);
            this.groupBoxLobeParameter1.Controls.Add(this.textBoxHeightFromFloor1);
            this.groupBoxLobeParameter1.Controls.Add(this.label8);
            this.groupBoxLobeParameter1.Controls.Add(this.label5);
            this.groupBoxLobeParameter1.Controls.Add(this.textBoxDegrees1);
            this.groupBoxLobeParameter1.Controls.Add(this.trackBarCenter1);
            this.groupBoxLobeParameter1.Controls.Add(this.borderForControlCenter1);
            this.groupBoxLobeParameter1.Controls.Add(this.label4);
            this.groupBoxLobeParameter1.Controls.Add(this.comboBoxLobeSize1);
            this.groupBoxLobeParameter1.Controls.Add(this.label2);
            this.groupBoxLobeParameter1.Location = new System.Drawing.Point(0, 3);
            this.groupBoxLobeParameter1.Margin = new System.Windows.Forms.Padding(0);
            this.groupBoxLobeParameter1.Name = "groupBoxLobeParameter1";
            this.groupBoxLobeParameter1.Padding = new System.Windows.Forms.Padding(0);
            this.groupBoxLobeParameter1.Size = new System.Drawing.Size(221, 176);
            this.groupBoxLobeParameter1.TabIndex = 8;
            this.groupBoxLobeParameter1.TabStop = false;
            this.groupBoxLobeParameter1.Text = "Beam Parameters Center 1";
            //
            // comboBoxHighPassFreq
            //
            this.comboBoxHighPassFreq.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxHighPassFreq.FormattingEnabled = true;
            this.comboBoxHighPassFreq.Location = new System.Drawing.Point(107, 56);
            this.comboBoxHighPassFreq.Name = "comboBoxHighPassFreq";
            this.comboBoxHighPassFreq.Size = new System.Drawing.Size(57, 21);
            this.comboBoxHighPassFreq.TabIndex = 108;
            this.comboBoxHighPassFreq.SelectedIndexChanged += new System.EventHandler(this.comboBoxHighPassFreq_SelectedIndexChanged);
            //
            // label3
            //
            this.label3.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label3.Location = new System.Drawing.Point(4, 55);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(104, 20);
            this.label3.TabIndex = 109;
            this.label3.Text = "High-Pass at [Hz]:";
            this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // buttonFocalPointColor
            //
            this.buttonFocalPointColor.BackColor = System.Drawing.Color.Red;
            this.buttonFocalPointColor.Location = new System.Drawing.Point(4, 32);
            this.buttonFocalPointColor.Name = "buttonFocalPointColor";
            this.buttonFocalPointColor.Size = new System.Drawing.Size(21, 21);
            this.buttonFocalPointColor.TabIndex = 107;
            this.buttonFocalPointColor.UseVisualStyleBackColor = false;
            this.buttonFocalPointColor.Click += new System.EventHandler(this.buttonFocalPointColor_Click);
            //
            // comboBoxCenter1
            //
            this.comboBoxCenter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxCenter1.ItemHeight = 13;
            this.comboBoxCenter1.Items.AddRange(new object[] {
            "01"});
            this.comboBoxCenter1.Location = new System.Drawing.Point(167, 32);
            this.comboBoxCenter1.Name = "comboBoxCenter1";
            this.comboBoxCenter1.Size = new System.Drawing.Size(51, 21);
            this.comboBoxCenter1.TabIndex = 105;
            this.comboBoxCenter1.SelectedIndexChanged += new System.EventHandler(this.comboBoxCenter1_SelectedIndexChanged);
            //
            // panel2
            //
            this.panel2.Controls.Add(this.radioButtonFocalPoint1);
            this.panel2.Controls.Add(this.radioButtonDegrees1);
            this.panel2.Location = new System.Drawing.Point(4, 77);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(104, 48);
            this.panel2.TabIndex = 65;
            //
            // radioButtonFocalPoint1
            //
            this.radioButtonFocalPoint1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.radioButtonFocalPoint1.Location = new System.Drawing.Point(4, 28);
            this.radioButtonFocalPoint1.Name = "radioButtonFocalPoint1";
            this.radioButtonFocalPoint1.Size = new System.Drawing.Size(100, 20);
            this.radioButtonFocalPoint1.TabIndex = 55;
            this.radioButtonFocalPoint1.Text = "Focal Point [m]";
            this.radioButtonFocalPoint1.CheckedChanged += new System.EventHandler(this.radioButtonDegrees1_CheckedChanged);
            //
            // radioButtonDegrees1
            //
            this.radioButtonDegrees1.Checked = true;
            this.radioButtonDegrees1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.radioButtonDegrees1.Location = new System.Drawing.Point(4, 4);
            this.radioButtonDegrees1.Name = "radioButtonDegrees1";
            this.radioButtonDegrees1.Size = new System.Drawing.Size(108, 20);
            this.radioButtonDegrees1.TabIndex = 101;
            this.radioButtonDegrees1.TabStop = true;
            this.radioButtonDegrees1.Text = "Beam Angle [°]:";
            this.radioButtonDegrees1.CheckedChanged += new System.EventHandler(this.radioButtonDegrees1_CheckedChanged);
            //
            // textBoxDistanceFromFront1
            //
            this.textBoxDistanceFromFront1.Enabled = false;
            this.textBoxDistanceFromFront1.Location = new System.Drawing.Point(107, 145);
            this.textBoxDistanceFromFront1.Name = "textBoxDistanceFromFront1";
            this.textBoxDistanceFromFront1.Size = new System.Drawing.Size(57, 20);
            this.textBoxDistanceFromFront1.TabIndex = 104;
            this.textBoxDistanceFromFront1.Text = "0";
            this.textBoxDistanceFromFront1.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
            this.textBoxDistanceFromFront1.Leave += new System.EventHandler(this.textBox_Leave);
            //
            // textBoxHeightFromFloor1
            //
            this.textBoxHeightFromFloor1.Enabled = false;
            this.textBoxHeightFromFloor1.Location = new System.Drawing.Point(107, 125);
            this.textBoxHeightFromFloor1.Name = "textBoxHeightFromFloor1";
            this.textBoxHeightFromFloor1.Size = new System.Drawing.Size(57, 20);
            this.textBoxHeightFromFloor1.TabIndex = 103;
            this.textBoxHeightFromFloor1.Text = "0";
            this.textBoxHeightFromFloor1.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
            this.textBoxHeightFromFloor1.Leave += new System.EventHandler(this.textBox_Leave);
            //
            // label8
            //
            this.label8.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label8.Location = new System.Drawing.Point(4, 145);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(104, 20);
            this.label8.TabIndex = 55;
            this.label8.Text = "Distance from front:";
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // label5
            //
            this.label5.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label5.Location = new System.Drawing.Point(4, 125);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(104, 20);
            this.label5.TabIndex = 54;
            this.label5.Text = "Height from floor:";
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // textBoxDegrees1
            //
            this.textBoxDegrees1.Location = new System.Drawing.Point(107, 81);
            this.textBoxDegrees1.Name = "textBoxDegrees1";
            this.textBoxDegrees1.Size = new System.Drawing.Size(57, 20);
            this.textBoxDegrees1.TabIndex = 102;
            this.textBoxDegrees1.Text = "0";
            this.textBoxDegrees1.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
            this.textBoxDegrees1.Leave += new System.EventHandler(this.textBox_Leave);
            //
            // trackBarCenter1
            //
            this.trackBarCenter1.BackColor = System.Drawing.SystemColors.Control;
            this.trackBarCenter1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.trackBarCenter1.LargeChange = 1;
            this.trackBarCenter1.Location = new System.Drawing.Point(171, 57);
            this.trackBarCenter1.Maximum = 8;
            this.trackBarCenter1.Name = "trackBarCenter1";
            this.trackBarCenter1.Orientation = System.Windows.Forms.Orientation.Vertical;
            this.trackBarCenter1.Size = new System.Drawing.Size(45, 107);
            this.trackBarCenter1.TabIndex = 106;
            this.trackBarCenter1.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
            this.trackBarCenter1.Value = 1;
            this.trackBarCenter1.ValueChanged += new System.EventHandler(this.trackBarCenter1_ValueChanged);
            //
            // borderForControlCenter1
            //
            this.borderForControlCenter1.BackColor = System.Drawing.SystemColors.ControlDark;
            this.borderForControlCenter1.BorderWidth = 2;
            this.borderForControlCenter1.Location = new System.Drawing.Point(170, 56);
            this.borderForControlCenter1.Name = "borderForControlCenter1";
            this.borderForControlCenter1.Size = new System.Drawing.Size(47, 109);
            this.borderForControlCenter1.TabIndex = 49;
            //
            // label4
            //
            this.label4.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label4.Location = new System.Drawing.Point(170, 16);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(44, 16);
            this.label4.TabIndex = 48;
            this.label4.Text = "Center";
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            //
            // comboBoxLobeSize1
            //
            this.comboBoxLobeSize1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxLobeSize1.ItemHeight = 13;
            this.comboBoxLobeSize1.Items.AddRange(new object[] {
            "01",
            "02",
            "03",
            "04",
            "05",
            "06",
            "07",
            "08"});
            this.comboBoxLobeSize1.Location = new System.Drawing.Point(107, 32);
            this.comboBoxLobeSize1.Name = "comboBoxLobeSize1";
            this.comboBoxLobeSize1.Size = new System.Drawing.Size(57, 21);
            this.comboBoxLobeSize1.TabIndex = 100;
            this.comboBoxLobeSize1.SelectedIndexChanged += new System.EventHandler(this.comboBoxLobeSize1_SelectedIndexChanged);
            //
            // label2
            //
            this.label2.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label2.Location = new System.Drawing.Point(24, 32);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(78, 20);
            this.label2.TabIndex = 39;
            this.label2.Text = "Beam Size [°]:";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // buttonAutoFocus
            //
            this.buttonAutoFocus.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.buttonAutoFocus.Location = new System.Drawing.Point(136, 183);
            this.buttonAutoFocus.Name = "buttonAutoFocus";
            this.buttonAutoFocus.Size = new System.Drawing.Size(72, 21);
            this.buttonAutoFocus.TabIndex = 1008;
            this.buttonAutoFocus.Text = "Auto-Focus";
            this.buttonAutoFocus.UseVisualStyleBackColor = true;
            //
            // textBoxAngleFixing
            //
            this.textBoxAngleFixing.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.textBoxAngleFixing.Location = new System.Drawing.Point(168, 109);
            this.textBoxAngleFixing.Name = "textBoxAngleFixing";
            this.textBoxAngleFixing.Size = new System.Drawing.Size(40, 20);
            this.textBoxAngleFixing.TabIndex = 4;
            this.textBoxAngleFixing.Text = "0";
            this.textBoxAngleFixing.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
            this.textBoxAngleFixing.Leave += new System.EventHandler(this.textBox_Leave);
            //
            // labelRemainingHelper1
            //
            this.labelRemainingHelper1.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.labelRemainingHelper1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.labelRemainingHelper1.Location = new System.Drawing.Point(13, 109);
            this.labelRemainingHelper1.Name = "labelRemainingHelper1";
            this.labelRemainingHelper1.Size = new System.Drawing.Size(119, 20);
            this.labelRemainingHelper1.TabIndex = 46;
            this.labelRemainingHelper1.Text = "Mechanical Angle [°]:";
            this.labelRemainingHelper1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // label12
            //
            this.label12.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.label12.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label12.Location = new System.Drawing.Point(13, 36);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(48, 20);
            this.label12.TabIndex = 37;
            this.label12.Text = "Setup:";
            this.label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // textBoxPickY
            //
            this.textBoxPickY.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.textBoxPickY.Location = new System.Drawing.Point(168, 83);
            this.textBoxPickY.Name = "textBoxPickY";
            this.textBoxPickY.Size = new System.Drawing.Size(40, 20);
            this.textBoxPickY.TabIndex = 2;
            this.textBoxPickY.Text = "0";
            this.textBoxPickY.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
            this.textBoxPickY.Leave += new System.EventHandler(this.textBox_Leave);
            //
            // label6
            //
            this.label6.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.label6.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label6.Location = new System.Drawing.Point(147, 83);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(17, 20);
            this.label6.TabIndex = 27;
            this.label6.Text = "Y:";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // textBoxPickX
            //
            this.textBoxPickX.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.textBoxPickX.Location = new System.Drawing.Point(168, 60);
            this.textBoxPickX.Name = "textBoxPickX";
            this.textBoxPickX.Size = new System.Drawing.Size(40, 20);
            this.textBoxPickX.TabIndex = 1;
            this.textBoxPickX.Text = "123,00";
            this.textBoxPickX.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
            this.textBoxPickX.Leave += new System.EventHandler(this.textBox_Leave);
            //
            // label7
            //
            this.label7.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.label7.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.label7.Location = new System.Drawing.Point(147, 60);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(17, 20);
            this.label7.TabIndex = 25;
            this.label7.Text = "X:";
            this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // labelPosition
            //
            this.labelPosition.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.labelPosition.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.labelPosition.Location = new System.Drawing.Point(13, 59);
            this.labelPosition.Name = "labelPosition";
            this.labelPosition.Size = new System.Drawing.Size(80, 20);
            this.labelPosition.TabIndex = 38;
            this.labelPosition.Text = "Pick Point [m]:";
            this.labelPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // comboBoxLobeCount
            //
            this.comboBoxLobeCount.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.comboBoxLobeCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxLobeCount.Location = new System.Drawing.Point(78, 183);
            this.comboBoxLobeCount.Name = "comboBoxLobeCount";
            this.comboBoxLobeCount.Size = new System.Drawing.Size(54, 21);
            this.comboBoxLobeCount.TabIndex = 7;
            this.comboBoxLobeCount.SelectedIndexChanged += new System.EventHandler(this.comboBoxLobeCount_SelectedIndexChanged);
            //
            // labelLobeShape
            //
            this.labelLobeShape.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top));
            this.labelLobeShape.AutoSize = true;
            this.labelLobeShape.ImeMode = System.Windows.Forms.ImeMode.NoControl;
            this.labelLobeShape.Location = new System.Drawing.Point(13, 187);
            this.labelLobeShape.Name = "labelLobeShape";
            this.labelLobeShape.Size = new System.Drawing.Size(42, 13);
            this.labelLobeShape.TabIndex = 68;
            this.labelLobeShape.Text = "Beams:";
            this.labelLobeShape.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // EditorLineArray
            //
            this.AutoScroll = true;
            this.Controls.Add(this.panel1);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.Name = "EditorLineArray";
            this.Size = new System.Drawing.Size(221, 537);
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.groupBoxPreEQ.ResumeLayout(false);
            this.groupBoxPreEQ.PerformLayout();
            this.panelBeamParameters.ResumeLayout(false);
            this.groupBoxLobeParameter1.ResumeLayout(false);
            this.groupBoxLobeParameter1.PerformLayout();
            this.panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.trackBarCenter1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        #region Members

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label label12;
        public SBComboTextBox comboBoxSetup;
        private System.Windows.Forms.TextBox textBoxAngleFixing;
        private System.Windows.Forms.TextBox textBoxPickY;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.TextBox textBoxPickX;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label labelRemainingHelper1;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.Label labelPosition;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.RadioButton radioButtonDegrees1;
        private System.Windows.Forms.TextBox textBoxDegrees1;
        private System.Windows.Forms.TextBox textBoxHeightFromFloor1;
        private System.Windows.Forms.TextBox textBoxDistanceFromFront1;
        private System.Windows.Forms.RadioButton radioButtonFocalPoint1;
        private System.Windows.Forms.TrackBar trackBarCenter1;
        private Crownwood.Magic.Controls.BorderForControl borderForControlCenter1;
        public System.Windows.Forms.GroupBox groupBoxLobeParameter1;
        private System.Windows.Forms.ComboBox comboBoxCenter1;
        private System.Windows.Forms.Label labelLobeShape;
        private System.Windows.Forms.ComboBox comboBoxLobeSize1;
        public System.Windows.Forms.ComboBox comboBoxLobeCount;
        public System.Windows.Forms.Button buttonAutoFocus;
        private System.Windows.Forms.Panel panelBeamParameters;
        private System.Windows.Forms.Button buttonFocalPointColor;
        public System.Windows.Forms.Label label1;
        public System.Windows.Forms.ComboBox comboBoxArrays;
        public System.Windows.Forms.GroupBox groupBoxPreEQ;
        public System.Windows.Forms.CheckBox checkBoxPreEQ3;
        public System.Windows.Forms.CheckBox checkBoxPreEQ2;
        public System.Windows.Forms.CheckBox checkBoxPreEQ1;
        public System.Windows.Forms.ComboBox comboBoxHighPassFreq;
        public System.Windows.Forms.Label label3;

        #endregion

        /// <summary>
        /// Commits an edited text box to the model. Parse or model errors are shown in a message
        /// box, and the finally block always refreshes the controls from the model, so rejected
        /// input is replaced by the stored value.
        /// </summary>
        private void textBox_Leave(object sender, EventArgs e)
        {
            if (this.myLineArray != null)
            {
                try
                {
                    //#### Sicherstellung richtiges Dezimaltrennzeichen
                    TextBox txb = (TextBox)sender;
                    txb.Text = SBTools.correctDecimalSeparator(txb.Text);
                    // Input is cut to at most 12 characters before parsing.
                    if (txb.Text.Length > 12)
                        txb.Text = txb.Text.Substring(0, 12);

                    if (sender.Equals(this.textBoxPickX) || sender.Equals(this.textBoxPickY))
                    {
                        this.textBoxPickX.Text = SBTools.correctDecimalSeparator(this.textBoxPickX.Text);
                        this.textBoxPickY.Text = SBTools.correctDecimalSeparator(this.textBoxPickY.Text);

                        // The model's current position is formatted the same way as the boxes show
                        // it. The position is written only when either box differs from that text,
                        // so leaving an untouched box does not move the array.
                        string textX = string.Format("{0:F2}", SBTools.ConvertLength(this.myLineArray.Position.Y));
                        string textY = string.Format("{0:F2}", SBTools.ConvertLength(this.myLineArray.Position.Z));

                        if (this.textBoxPickX.Text.Length > 12)
                            this.textBoxPickX.Text = this.textBoxPickX.Text.Substring(0, 12);
                        if (this.textBoxPickY.Text.Length > 12)
                            this.textBoxPickY.Text = this.textBoxPickY.Text.Substring(0, 12);

                        if (this.textBoxPickX.Text != textX || this.textBoxPickY.Text != textY)
                        {
                            float x = float.Parse(this.textBoxPickX.Text);
                            float y = float.Parse(this.textBoxPickY.Text);

                            // Each coordinate is limited to at most 10000 in the display unit
                            // before it is converted to meters. Negative values are not limited
                            // here.
                            x = Math.Min(x, 10000F);
                            y = Math.Min(y, 10000F);

                            this.myLineArray.SetPosition(SBTools.ConvertToMeter(x), SBTools.ConvertToMeter(y));
                            // The new position is also kept in the application settings. The setup
                            // handler passes these values when it switches fixing objects.
                            LineArrayApplication.Settings.lastX_groundstacked = SBTools.ConvertToMeter(x);
                            LineArrayApplication.Settings.lastY_groundstacked = SBTools.ConvertToMeter(y);
                        }
                    }
                    else if (sender.Equals(this.textBoxAngleFixing))
                    {
                        this.textBoxAngleFixing.Text = SBTools.correctDecimalSeparator(this.textBoxAngleFixing.Text);
                        if (this.textBoxAngleFixing.Text.Length > 12)
                            this.textBoxAngleFixing.Text = this.textBoxAngleFixing.Text.Substring(0, 12);

                        // The cradle angle is written only when the text differs from the model's
                        // angle at one decimal.
                        if (this.textBoxAngleFixing.Text != string.Format("{0:F1}", this.myLineArray.CradleAngle))
                        {
                            this.myLineArray.SetCradleAngle(Double.Parse(this.textBoxAngleFixing.Text));
                        }
                    }
                    else if (sender.Equals(this.textBoxDegrees1))
                    {
                        this.myLineArray.LobeParameter.Lobes[0].BeamAngle = float.Parse(txb.Text);
                    }
                    else if (sender.Equals(this.textBoxDistanceFromFront1) || sender.Equals(this.textBoxHeightFromFloor1))
                    {
                        // Both focal-point boxes are parsed together, so editing either one writes
                        // a complete point in meters.
                        float x = SBTools.ConvertToMeter(float.Parse(this.textBoxDistanceFromFront1.Text));
                        float y = SBTools.ConvertToMeter(float.Parse(this.textBoxHeightFromFloor1.Text));

                        this.myLineArray.LobeParameter.Lobes[0].FocalPoint = new PointF(x, y);
                    }
                }
                catch (Exception exc)
                {
                    MessageBox.Show("User-Error in IC Configuration! " + exc.Message, LineArrayApplication.MESSAGEBOXTITLE);
                }
				finally
				{
					this.updateData();
				}
            }
        }

        //----

        private void comboBoxFixingObject_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The setup list holds FixingObjectType items. Choosing the type already in use
            // returns early, so reselecting it does not rebuild the fixing object.
            FixingObjectType fot = (FixingObjectType)this.comboBoxSetup.ComboBox.SelectedItem;

            if (this.myLineArray.FixingObject.FixingObjectType == fot)
                return;

            // The new fixing object is built at the last ground-stacked position stored by the
            // pick-point handler.
            this.myLineArray.setFixingObject(fot.Key, LineArrayApplication.Settings.lastX_groundstacked, LineArrayApplication.Settings.lastY_groundstacked);
            this.updateData();
        }

        /// <summary>
        /// Refreshes all displayed values, for example after a unit change, so converted lengths
        /// are shown in the new unit.
        /// </summary>
        public void OnUnitChanged()
        {
            this.updateData();
        }
        
        #region Event Handler

        private void textBox_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Enter commits the value as if the box had lost focus, and marks the key handled so
            // it is not processed further. The leave handler does not read its event args, so null
            // is passed.
            if (e.KeyChar == '\r')
            {
                this.textBox_Leave(sender, null);
                e.Handled = true;
            }
        }

        /// <summary>
        /// Wired to both radio buttons, so one switch calls it twice. Both calls read
        /// radioButtonDegrees1, so the model gets the same value each time.
        /// </summary>
        private void radioButtonDegrees1_CheckedChanged(object sender, EventArgs e)
        {
            this.textBoxDegrees1.Enabled = this.radioButtonDegrees1.Checked;
            this.textBoxDistanceFromFront1.Enabled = !this.radioButtonDegrees1.Checked;
            this.textBoxHeightFromFloor1.Enabled = !this.radioButtonDegrees1.Checked;

            this.myLineArray.LobeParameter.Lobes[0].IsAngleControlled = this.radioButtonDegrees1.Checked;
        }

        private void comboBoxLobeSize1_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            // Writes the selected index, not the displayed size; the index positions match the
            // LobeSizes array used to fill the list.
            this.myLineArray.LobeParameter.Lobes[0].LobeSizeIndex = this.comboBoxLobeSize1.SelectedIndex;
        }
        
        private void trackBarCenter1_ValueChanged(object sender, EventArgs e)
        {
            // Only user moves are acted on. Values set in code by updateData happen while the bar
            // is not focused and are not written back.
            if (this.trackBarCenter1.Focused)
            {
                bool engineeringMode = true;
                Control c = this;
                while (!(c is LineArrayApplication) && c != null)
                    c = c.Parent;

                if (c is LineArrayApplication)
                {
                    engineeringMode = !((LineArrayApplication)c).EngineeringMode;
                }

                // The combo index is the mirrored track value; with a maximum of 8 and a value of
                // 6, index 2 is selected.
                this.comboBoxCenter1.SelectedIndex = this.trackBarCenter1.Maximum - this.trackBarCenter1.Value;

                if (this.myLineArray.LobeParameter.Array.FixingObject.Key.Contains("SQUARE") && engineeringMode)
                {
                    int no = int.Parse(this.comboBoxCenter1.SelectedItem.ToString().Substring(2));
                    // Reverses the HF label as in updateData: "HF3" gives center 5 and is stored
                    // as BeamCenter 4.
                    this.myLineArray.LobeParameter.Lobes[0].BeamCenter = ((no % 2 == 0) ? no * 2 : no * 2 - 1) - 1;
                }
                else
                {
                    // Plain labels are one-based center numbers, so "7" is stored as BeamCenter 6.
                    this.myLineArray.LobeParameter.Lobes[0].BeamCenter = int.Parse(this.comboBoxCenter1.SelectedItem.ToString()) - 1;
                }
            }
        }

        private void comboBoxCenter1_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (this.comboBoxCenter1.SelectedItem != null)
            {
                // Only a user choice made in the focused combo is written back. Selections made by
                // updateData are ignored here.
                if (this.comboBoxCenter1.Focused)
                {
                    bool engineeringMode = true;
                    Control c = this;
                    while (!(c is LineArrayApplication) && c != null)
                        c = c.Parent;

                    if (c is LineArrayApplication)
                    {
                        engineeringMode = !((LineArrayApplication)c).EngineeringMode;
                    }

                    // Keeps the track bar aligned with the chosen entry, using the same mirroring
                    // as updateData.
                    this.trackBarCenter1.Value = this.comboBoxCenter1.Items.Count - 1 - this.comboBoxCenter1.SelectedIndex;

                    if (this.myLineArray.LobeParameter.Array.FixingObject.Key.Contains("SQUARE") && engineeringMode)
                    {
                        int no = int.Parse(this.comboBoxCenter1.SelectedItem.ToString().Substring(2));
                        this.myLineArray.LobeParameter.Lobes[0].BeamCenter = ((no % 2 == 0) ? no * 2 : no * 2 - 1) - 1;
                    }
                    else
                    {
                        this.myLineArray.LobeParameter.Lobes[0].BeamCenter = int.Parse(this.comboBoxCenter1.SelectedItem.ToString()) - 1;
                    }
                }
            }
        }

        private void comboBoxLobeCount_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            // The one-based list becomes the lobe count, so index 0 sets one lobe.
            this.myLineArray.LobeParameter.LobeCount = this.comboBoxLobeCount.SelectedIndex + 1;
        }
        
        private void buttonFocalPointColor_Click(object sender, System.EventArgs e)
        {
            ColorDialog dlg = new ColorDialog();
            // The dialog opens with the first beam's current color. Only OK updates both the model
            // and the button.
            dlg.Color = this.myLineArray.LobeParameter.Lobes[0].FocalPointColor;

            if (dlg.ShowDialog(this) == DialogResult.OK)
            {
                this.myLineArray.LobeParameter.Lobes[0].FocalPointColor = dlg.Color;
                this.buttonFocalPointColor.BackColor = dlg.Color;
            }
        }

        #endregion

        /// <summary>
        /// Shows checkboxes for the given number of audience areas and drops the areas that no
        /// longer exist. With a count of 1, areas 1 and 2 are removed and only the first checkbox
        /// stays visible.
        /// </summary>
        public void SetNumberOfAudienceAreas(int count)
        {
            this.checkBoxPreEQ3.Visible = (count == 3);
            this.checkBoxPreEQ2.Visible = (count >= 2);

            if (count < 3)
            {
                this.myLineArray.PreEQAreas.Remove(2);
            }

            if (count < 2)
            {
                this.myLineArray.PreEQAreas.Remove(1);
            }

            // Re-syncing the checkboxes raises their CheckedChanged handler, which reapplies the
            // one-beam rule.
            this.checkBoxPreEQ3.Checked = this.myLineArray.PreEQAreas.Contains(2);
            this.checkBoxPreEQ2.Checked = this.myLineArray.PreEQAreas.Contains(1);
            this.checkBoxPreEQ1.Checked = this.myLineArray.PreEQAreas.Contains(0);
        }

        private void checkBoxPreEQ_CheckedChanged(object sender, EventArgs e)
        {
            CheckBox cb = sender as CheckBox;

            if (cb != null && cb.Tag != null)
            {
                // Each checkbox Tag holds its zero-based area index: "0", "1" or "2".
                int area = int.Parse(cb.Tag.ToString());

                if (cb.Checked)
                {
                    // The list is changed, and the audio event raised, only when membership
                    // actually changes, so repeated checks do not add duplicates.
                    if (!this.myLineArray.PreEQAreas.Contains(area))
                    {
                        this.myLineArray.PreEQAreas.Add(area);
                        this.myLineArray.RaiseAudioPropertiesChangedEvent();
                    }
                }
                else
                {
                    if (this.myLineArray.PreEQAreas.Contains(area))
                    {
                        this.myLineArray.PreEQAreas.Remove(area);
                        this.myLineArray.RaiseAudioPropertiesChangedEvent();
                    }
                }
            }

            this.checkPreEQAndHighPassForOneBeam();
        }

        private void comboBoxHighPassFreq_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Entry 0 ("Off") is stored as -1. Other entries are mirrored, so with 10 frequencies
            // entry 1 is stored as 9.
            if (this.comboBoxHighPassFreq.SelectedIndex == 0)
            {
                this.myLineArray.LobeParameter.Lobes[0].HighPassFrequencyIndex = -1;
            }
            else
            {
                this.myLineArray.LobeParameter.Lobes[0].HighPassFrequencyIndex = SBTools.Frequency.Length - this.comboBoxHighPassFreq.SelectedIndex;
            }
            
            this.checkPreEQAndHighPassForOneBeam();
        }

        /// <summary>
        /// Both controls are enabled first, so the rule below only has to disable one of them.
        /// </summary>
        private void checkPreEQAndHighPassForOneBeam()
        {
            this.comboBoxHighPassFreq.Enabled = true;
            this.groupBoxPreEQ.Enabled = true;

            //Normalize Beam EQ and High-Pass mustn't be active at the same time.
            if (this.myLineArray.LobeParameter.LobeCount == 1)
            {
                // With one beam, an active high-pass wins: pre-EQ is disabled and all areas are
                // cleared, and the audio event is raised on each call while the filter is set.
                // With no high-pass but at least one area, the high-pass list is disabled instead.
                if (this.myLineArray.LobeParameter.Lobes[0].HighPassFrequencyIndex >= 0)
                {
                    this.groupBoxPreEQ.Enabled = false;
                    this.myLineArray.PreEQAreas.Clear();
                    this.myLineArray.RaiseAudioPropertiesChangedEvent();
                }
                else if (this.myLineArray.PreEQAreas.Count > 0)
                {
                    this.comboBoxHighPassFreq.Enabled = false;
                }
            }
        }
    }

}
