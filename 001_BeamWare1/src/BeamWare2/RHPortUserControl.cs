/*
 * A row editor for one port assignment: it lists serial port names, either from the system or from
 * the INI communication layer depending on settings, and takes a hardware ID range from 0 to 255.
 * The owner reads and writes the choice through RHPort and listens to RemoveRequested to drop the
 * row.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO.Ports;
using System.Windows.Forms;
using BeamWare2.Communication;

namespace BeamWare2
{
    public class RHPortUserControl : UserControl
    {
        public event EventHandler RemoveRequested;

        private Button button1;
        private NumericUpDown numericUpDownHWIDTo;
        private ComboBox comboBoxPort;
        private NumericUpDown numericUpDownHWIDFrom;

        private bool useIni = false;
        private IContainer components = null;

        public RHPortUserControl()
        {
            // A missing settings object falls back to the system port list.
            useIni = Program.Settings != null && Program.Settings.getValue("Communication", "COM") == "INI";
            InitializeComponent();
            comboBoxPort.Items.Clear();
            var portnames = SerialPort.GetPortNames();
            if (useIni)
            {
                portnames = RHCommunicationINI.GetPortNames();
            }

            // When no port is found, the placeholder item keeps SelectedIndex 0 valid, and the
            // whole row is disabled.
            if (portnames.Length > 0)
            {
                Array.Sort(portnames, new COMPortComparer());
                comboBoxPort.Items.AddRange(portnames);
                Enabled = true;
            }
            else
            {
                comboBoxPort.Items.Add("No COM-Port found.");
                Enabled = false;
            }
            comboBoxPort.SelectedIndex = 0;
        }

        
        public RHPorts RHPort
        {
            get
            {
                // A disabled parent makes the combo box report itself disabled too, so a row
                // without ports yields null.
                if (!comboBoxPort.Enabled)
                {
                    return null;
                }

                RHPorts myRHPorts = new RHPorts();

                myRHPorts.Portname = comboBoxPort.Text;
                int lowerBoundary = (int)numericUpDownHWIDFrom.Value;
                int upperBoundary = (int)numericUpDownHWIDTo.Value;
                // The range is ordered whichever way it was entered: From 10 and To 3 give FirstID
                // 3 and LastID 10.
                myRHPorts.FirstID = Math.Min(lowerBoundary, upperBoundary);
                myRHPorts.LastID = Math.Max(lowerBoundary, upperBoundary);
                
                return myRHPorts;
            }
            set
            {
                comboBoxPort.Text = value.Portname;
                // Both spinners have a maximum of 255, so IDs outside 0 to 255 are rejected here.
                numericUpDownHWIDFrom.Value = value.FirstID;
                numericUpDownHWIDTo.Value = value.LastID;
            }
        }
         
        private void button1_Click(object sender, EventArgs e)
        {
            if (RemoveRequested != null)
            {
                RemoveRequested(this, new EventArgs());
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.button1 = new Button();
            this.numericUpDownHWIDTo = new NumericUpDown();
            this.comboBoxPort = new ComboBox();
            this.numericUpDownHWIDFrom = new NumericUpDown();
            ((ISupportInitialize)(this.numericUpDownHWIDTo)).BeginInit();
            ((ISupportInitialize)(this.numericUpDownHWIDFrom)).BeginInit();
            this.SuspendLayout();
            // 
            // button1
            // 
            this.button1.Anchor = AnchorStyles.Right;
            this.button1.Location = new Point(237, 1);
            this.button1.Name = "button1";
            this.button1.Size = new Size(69, 23);
            this.button1.TabIndex = 10;
            this.button1.Text = "Remove";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new EventHandler(this.button1_Click);
            // 
            // numericUpDownHWIDTo
            // 
            this.numericUpDownHWIDTo.Anchor = AnchorStyles.Right;
            this.numericUpDownHWIDTo.Location = new Point(180, 3);
            this.numericUpDownHWIDTo.Maximum = new decimal(new int[] { 255, 0, 0, 0 });
            this.numericUpDownHWIDTo.Name = "numericUpDownHWIDTo";
            this.numericUpDownHWIDTo.Size = new Size(51, 20);
            this.numericUpDownHWIDTo.TabIndex = 9;
            // 
            // comboBoxPort
            // 
            this.comboBoxPort.Anchor = AnchorStyles.Left | AnchorStyles.Right;
            this.comboBoxPort.DropDownStyle = ComboBoxStyle.DropDownList;
            this.comboBoxPort.FormattingEnabled = true;
            this.comboBoxPort.Location = new Point(1, 2);
            this.comboBoxPort.Name = "comboBoxPort";
            this.comboBoxPort.Size = new Size(116, 21);
            this.comboBoxPort.TabIndex = 7;
            // 
            // numericUpDownHWIDFrom
            // 
            this.numericUpDownHWIDFrom.Anchor = AnchorStyles.Right;
            this.numericUpDownHWIDFrom.Location = new Point(123, 3);
            this.numericUpDownHWIDFrom.Maximum = new decimal(new int[] { 255, 0, 0, 0 });
            this.numericUpDownHWIDFrom.Name = "numericUpDownHWIDFrom";
            this.numericUpDownHWIDFrom.Size = new Size(51, 20);
            this.numericUpDownHWIDFrom.TabIndex = 8;
            // 
            // RHPortUserControl
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.Controls.Add(this.button1);
            this.Controls.Add(this.numericUpDownHWIDTo);
            this.Controls.Add(this.comboBoxPort);
            this.Controls.Add(this.numericUpDownHWIDFrom);
            this.Name = "RHPortUserControl";
            this.Size = new Size(309, 25);
            ((ISupportInitialize)(this.numericUpDownHWIDTo)).EndInit();
            ((ISupportInitialize)(this.numericUpDownHWIDFrom)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
