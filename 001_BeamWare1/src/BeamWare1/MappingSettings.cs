/*
 * Keeps a row of controls and SBTools' frequency, averaging and A-weighting selection in step, and
 * lets the button start or hide the side view's mapping. updateComboboxes copies SBTools into the
 * controls, and OnSelectionChanged copies user changes back into SBTools. The updating flag keeps
 * these two directions apart. After every button click the bar refreshes so its label follows
 * ShowMapping.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace BeamWare1
{
    /// <summary>
    /// The SPL settings bar above the side view: frequency band, averaging and A-weighting (the
    /// SBTools selection that the level views and the mapping show), and the SPL mapping on and off.
    /// </summary>
    public class MappingSettings : UserControl
    {
        private readonly ComboBox comboBoxFrequency = new ComboBox();
        private readonly ComboBox comboBoxAveraging = new ComboBox();
        private readonly CheckBox checkBoxAWeighted = new CheckBox();
        private readonly Button buttonMapping = new Button();
        /// <summary>
        /// Set while updateComboboxes refills the controls, so that the change events from Clear
        /// and the selection assignments do not write half-filled values back into SBTools.
        /// </summary>
        private bool updating = false;
        private ExtendedSideView sideView;

        public MappingSettings()
        {
            Height = 28;
            FlowLayoutPanel flow = new FlowLayoutPanel();
            flow.Dock = DockStyle.Fill;
            flow.WrapContents = false;
            Label label = new Label();
            label.Text = "SPL at [Hz]:";
            label.AutoSize = true;
            label.Margin = new Padding(3, 7, 0, 0);
            comboBoxFrequency.DropDownStyle = ComboBoxStyle.DropDownList;
            comboBoxFrequency.Width = 70;
            comboBoxAveraging.DropDownStyle = ComboBoxStyle.DropDownList;
            comboBoxAveraging.Width = 90;
            checkBoxAWeighted.Text = "A-weighted";
            checkBoxAWeighted.AutoSize = true;
            buttonMapping.Text = "SPL Mapping...";
            buttonMapping.AutoSize = true;
            flow.Controls.AddRange(new Control[] { label, comboBoxFrequency, comboBoxAveraging, checkBoxAWeighted, buttonMapping });
            Controls.Add(flow);

            comboBoxFrequency.SelectedIndexChanged += OnSelectionChanged;
            comboBoxAveraging.SelectedIndexChanged += OnSelectionChanged;
            checkBoxAWeighted.CheckedChanged += OnSelectionChanged;
            buttonMapping.Click += buttonMapping_Click;
            // The handlers are attached before this first fill, so the updating flag already
            // matters here.
            updateComboboxes();
        }

        /// <summary>The side view whose mapping the button starts and stops.</summary>
        public ExtendedSideView SideView
        {
            get { return sideView; }
            set { sideView = value; }
        }

        /// <summary>
        /// Refills the lists from SBTools: every third-octave band while ShowThirds is set, else the
        /// octave bands; 1/3-octave averaging only with third-octave bands.
        /// </summary>
        public void updateComboboxes()
        {
            updating = true;
            comboBoxFrequency.Items.Clear();
            for (int i = 0; i < SBTools.Frequency.Length; i++)
            {
                // While ShowThirds is off, only entries whose FrequencySimple value is nonzero are
                // listed.
                if (SBTools.ShowThirds || SBTools.FrequencySimple[i] != 0)
                    comboBoxFrequency.Items.Add(SBTools.Frequency[i]);
            }
            comboBoxFrequency.SelectedItem = SBTools.SelectedFrequency;
            comboBoxAveraging.Items.Clear();
            // Starting at 1 leaves out entry 0 (1/3-octave averaging) when thirds are hidden, so a
            // list position can be one less than its index in MappingAveragingStr.
            for (int i = SBTools.ShowThirds ? 0 : 1; i < SBTools.MappingAveragingStr.Length; i++)
                comboBoxAveraging.Items.Add(SBTools.MappingAveragingStr[i]);
            comboBoxAveraging.SelectedItem = SBTools.MappingAveragingStr[SBTools.SelectedMappingAveragingIndex];
            checkBoxAWeighted.Checked = SBTools.AWeighted;
            // The label shows the action the button will take: hide a shown mapping, or open the
            // dialog.
            buttonMapping.Text = (sideView != null && sideView.ShowMapping) ? "Hide Mapping" : "SPL Mapping...";
            updating = false;
        }

        private void OnSelectionChanged(object sender, EventArgs e)
        {
            if (updating) return;
            // The items were added from SBTools.Frequency, so they unbox as int. An empty
            // selection leaves SBTools unchanged.
            if (comboBoxFrequency.SelectedItem != null) SBTools.SelectedFrequency = (int)comboBoxFrequency.SelectedItem;
            if (comboBoxAveraging.SelectedItem != null)
                SBTools.SelectedMappingAveragingIndex = Array.IndexOf(SBTools.MappingAveragingStr, comboBoxAveraging.SelectedItem);
            SBTools.AWeighted = checkBoxAWeighted.Checked;
        }

        /// <summary>Opens the resolution dialog that starts the mapping, or hides a shown mapping.</summary>
        private void buttonMapping_Click(object sender, EventArgs e)
        {
            if (sideView == null) return;
            if (sideView.ShowMapping)
            {
                sideView.ShowMapping = false;
            }
            else
            {
                // A modal dialog; the mapping, if any, starts inside it on the given side view.
                FormStartMapping dlg = new FormStartMapping();
                dlg.ExtendedSideview = sideView;
                dlg.ShowDialog(this);
            }
            // Runs after the dialog closes, so the button text matches whatever ShowMapping now
            // is.
            updateComboboxes();
        }
    }
}
