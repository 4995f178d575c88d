/*
 * Combines a read-only TextBox, a drop-down-list ComboBox and a bordered Label into one control.
 * All three sit at the origin and are stretched to the control's size, and AsComboBox decides
 * whether the ComboBox or the Label is shown. The hidden TextBox holds the value: the Text setter
 * writes into all three children, and committing a ComboBox selection copies that item's display
 * text into the TextBox, so Text reads back the last committed choice.
 */
namespace BeamWare1
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    /// <summary>
    /// This control is a combobox/textbox hybrid control at design time.
    /// It cannot be switched as soon as it has been instanciated.
    /// It is dependent on stock Microsoft 2.0-Framework controls.
    /// </summary>
    public class SBComboTextBox : UserControl
    {
        private TextBox TextBox;
        public ComboBox ComboBox;
        private Label Label;
        private bool asComboBox = true;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;

        public SBComboTextBox()
        {
            //
            // Required for MS Windows.Forms Class Composition Designer support
            //
            asComboBox = true;
            InitializeComponent();
            // Subscribed after InitializeComponent because ComboBox is created there; the handler
            // keeps the TextBox, and so Text, in step with what the user picks.
            ComboBox.SelectionChangeCommitted += new EventHandler(ComboBox_SelectionChangeCommitted);
        }

        private void ComboBox_SelectionChangeCommitted(object sender, EventArgs e)
        {
            // GetItemText applies the ComboBox's display formatting, so the stored value is the
            // string the user saw in the list.
            TextBox.Text = ComboBox.GetItemText(ComboBox.SelectedItem);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        protected override void OnResize(EventArgs e)
        {
            TextBox.Size = this.Size;
            ComboBox.Size = this.Size;
            Label.Size = this.Size;
        }


        public bool AsComboBox
        {
            get
            {
                return asComboBox;
            }
            set
            {
                // True shows and enables the ComboBox and makes it a tab stop, and hides the
                // Label; false hides the ComboBox and shows the Label with the current Text. The
                // TextBox stays hidden in both modes.
                asComboBox = value;
                ComboBox.Visible = asComboBox;
                ComboBox.Enabled = asComboBox;
                ComboBox.TabStop = asComboBox;
                TextBox.Visible = false;
                TextBox.Enabled = false;
                Label.Visible = !asComboBox;
            }
        }

        public override string Text
        {
            get
            {
                return TextBox.Text;
            }
            set
            {
                TextBox.Text = value;
                ComboBox.Text = value;
                Label.Text = value;
            }
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.TextBox = new System.Windows.Forms.TextBox();
            this.ComboBox = new System.Windows.Forms.ComboBox();
            this.Label = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // TextBox
            // 
            this.TextBox.Location = new System.Drawing.Point(0, 0);
            this.TextBox.Name = "TextBox";
            this.TextBox.ReadOnly = true;
            this.TextBox.Size = new System.Drawing.Size(120, 20);
            this.TextBox.TabIndex = 0;
            this.TextBox.Text = "";
            // 
            // ComboBox
            // 
            this.ComboBox.AllowDrop = true;
            this.ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ComboBox.Location = new System.Drawing.Point(0, 0);
            this.ComboBox.Name = "ComboBox";
            this.ComboBox.Size = new System.Drawing.Size(121, 21);
            this.ComboBox.TabIndex = 1;
            // 
            // Label
            // 
            this.Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.Label.Location = new System.Drawing.Point(0, 0);
            this.Label.Name = "Label";
            this.Label.Size = new System.Drawing.Size(121, 21);
            this.Label.TabIndex = 2;
            this.Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // SBComboTextBox
            // 
            this.Controls.Add(this.Label);
            this.Controls.Add(this.TextBox);
            this.Controls.Add(this.ComboBox);
            this.Name = "SBComboTextBox";
            this.ResumeLayout(false);

        }
    }
}
