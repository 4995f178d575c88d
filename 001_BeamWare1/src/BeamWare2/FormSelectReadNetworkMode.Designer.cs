namespace BeamWare2 {
    partial class FormSelectReadNetworkMode {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.buttonCancel = new System.Windows.Forms.Button();
            this.buttonOK = new System.Windows.Forms.Button();
            this.radioButtonScanColumns = new System.Windows.Forms.RadioButton();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.radioButtonScanArrays = new System.Windows.Forms.RadioButton();
            this.label3 = new System.Windows.Forms.Label();
            this.radioButtonNewProject = new System.Windows.Forms.RadioButton();
            this.SuspendLayout();
            // 
            // buttonCancel
            // 
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.buttonCancel.Location = new System.Drawing.Point(192, 209);
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.Size = new System.Drawing.Size(75, 23);
            this.buttonCancel.TabIndex = 0;
            this.buttonCancel.Text = "Cancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            // 
            // buttonOK
            // 
            this.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.buttonOK.Location = new System.Drawing.Point(93, 209);
            this.buttonOK.Name = "buttonOK";
            this.buttonOK.Size = new System.Drawing.Size(75, 23);
            this.buttonOK.TabIndex = 1;
            this.buttonOK.Text = "&OK";
            this.buttonOK.UseVisualStyleBackColor = true;
            // 
            // radioButtonScanColumns
            // 
            this.radioButtonScanColumns.AutoSize = true;
            this.radioButtonScanColumns.Checked = true;
            this.radioButtonScanColumns.Location = new System.Drawing.Point(12, 12);
            this.radioButtonScanColumns.Name = "radioButtonScanColumns";
            this.radioButtonScanColumns.Size = new System.Drawing.Size(164, 17);
            this.radioButtonScanColumns.TabIndex = 2;
            this.radioButtonScanColumns.TabStop = true;
            this.radioButtonScanColumns.Text = "Scan for Columns on network";
            this.radioButtonScanColumns.UseVisualStyleBackColor = true;
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(30, 32);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(317, 34);
            this.label1.TabIndex = 3;
            this.label1.Text = "BeamWare II searches for columns available on network. The arrays defined in this" +
    " project will not be changed.";
            this.label1.Click += new System.EventHandler(this.label1_Click);
            // 
            // label2
            // 
            this.label2.Location = new System.Drawing.Point(30, 89);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(317, 45);
            this.label2.TabIndex = 5;
            this.label2.Text = "BeamWare II searches for columns available on network. If the columns are assigne" +
    "d to arrays not in this project, these arrays can be added to the project.";
            this.label2.Click += new System.EventHandler(this.label2_Click);
            // 
            // radioButtonScanArrays
            // 
            this.radioButtonScanArrays.AutoSize = true;
            this.radioButtonScanArrays.Location = new System.Drawing.Point(12, 69);
            this.radioButtonScanArrays.Name = "radioButtonScanArrays";
            this.radioButtonScanArrays.Size = new System.Drawing.Size(176, 17);
            this.radioButtonScanArrays.TabIndex = 4;
            this.radioButtonScanArrays.Text = "Scan for new Arrays on network";
            this.radioButtonScanArrays.UseVisualStyleBackColor = true;
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(30, 157);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(317, 36);
            this.label3.TabIndex = 7;
            this.label3.Text = "Starts a new project. BeamWare II searches for all columns on network and restore" +
    "s all available array information.";
            this.label3.Click += new System.EventHandler(this.label3_Click);
            // 
            // radioButtonNewProject
            // 
            this.radioButtonNewProject.AutoSize = true;
            this.radioButtonNewProject.Location = new System.Drawing.Point(12, 137);
            this.radioButtonNewProject.Name = "radioButtonNewProject";
            this.radioButtonNewProject.Size = new System.Drawing.Size(147, 17);
            this.radioButtonNewProject.TabIndex = 6;
            this.radioButtonNewProject.Text = "New Project from network";
            this.radioButtonNewProject.UseVisualStyleBackColor = true;
            // 
            // FormSelectReadNetworkMode
            // 
            this.AcceptButton = this.buttonOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.buttonCancel;
            this.ClientSize = new System.Drawing.Size(359, 242);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.radioButtonNewProject);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.radioButtonScanArrays);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.radioButtonScanColumns);
            this.Controls.Add(this.buttonOK);
            this.Controls.Add(this.buttonCancel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormSelectReadNetworkMode";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "  Scan Network...";
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Button buttonCancel;
        private System.Windows.Forms.Button buttonOK;
        private System.Windows.Forms.RadioButton radioButtonScanColumns;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.RadioButton radioButtonScanArrays;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.RadioButton radioButtonNewProject;
    }
}
