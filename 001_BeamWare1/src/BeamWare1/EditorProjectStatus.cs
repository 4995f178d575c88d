/*
 * Edits a project's name and description in a small user control. registerProject() binds a
 * project and updateData() copies its values into the text boxes. Edits flow back on Leave or
 * Enter, or together through getData(). Any property change event from the bound project refreshes
 * both boxes.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Design;

namespace BeamWare1
{
	public class EditorProjectStatus : System.Windows.Forms.UserControl
	{
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.TextBox textBoxProject;
		public System.Windows.Forms.TextBox textBoxComments;
      
        private bool dataChanged = false;
        private BW1Project myProject = null;

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public EditorProjectStatus() {
			this.SetStyle(ControlStyles.DoubleBuffer, true);
			this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
						
			InitializeComponent();
		}
		
		/// <summary>
		/// Unhooks the previous project's event before hooking the new one, so only one project
		/// refreshes this control. Registering the same project again does nothing.
		/// </summary>
		public void registerProject(BW1Project aProject) {
			if (myProject != aProject) {
				if (myProject != null) {
                    myProject.SBPropertyChangedEvent -= new SBPropertyChangedEventHandler(myProject_SBPropertyChangedEvent);
				}
				myProject = aProject;          
				myProject.SBPropertyChangedEvent += new SBPropertyChangedEventHandler(myProject_SBPropertyChangedEvent);
				updateData();
			}
		}
		
		public void updateData() {
			if (myProject == null) return;

			textBoxProject.Text = myProject.ArrayLabel;
			textBoxComments.Text = myProject.ProjectComment;
		}
		/// <summary>
		/// TextChanged also fires when updateData() fills the boxes, so the flag is set after any
		/// refresh as well.
		/// </summary>
		public void getData() {
			if (myProject == null) return;
			if (!dataChanged) return;
			
			myProject.ArrayLabel = textBoxProject.Text;
			myProject.ProjectComment = textBoxComments.Text;

			dataChanged = false;
		}


		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing ) {
			if( disposing ) {
				if(components != null) {
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			label1 = new System.Windows.Forms.Label();
			label3 = new System.Windows.Forms.Label();
			textBoxProject = new System.Windows.Forms.TextBox();
			textBoxComments = new System.Windows.Forms.TextBox();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.label1.Location = new System.Drawing.Point(0, 3);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(72, 20);
			this.label1.TabIndex = 0;
			this.label1.Text = "Name:";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label3
			// 
			this.label3.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.label3.Location = new System.Drawing.Point(0, 27);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(72, 20);
			this.label3.TabIndex = 2;
			this.label3.Text = "Description:";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// textBoxProject
			// 
			this.textBoxProject.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.textBoxProject.Location = new System.Drawing.Point(58, 3);
			this.textBoxProject.Name = "textBoxProject";
			this.textBoxProject.Size = new System.Drawing.Size(387, 20);
			this.textBoxProject.TabIndex = 3;
			this.textBoxProject.Text = "textBoxProject";
			this.textBoxProject.TextChanged += new System.EventHandler(this.textBoxes_TextChanged);
			this.textBoxProject.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			this.textBoxProject.Leave += new System.EventHandler(this.textBox_Leave);
			// 
			// textBoxComments
			// 
			this.textBoxComments.AcceptsReturn = true;
			this.textBoxComments.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.textBoxComments.Location = new System.Drawing.Point(58, 27);
			this.textBoxComments.MaxLength = 32;
			this.textBoxComments.Multiline = true;
			this.textBoxComments.Name = "textBoxComments";
			this.textBoxComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.textBoxComments.Size = new System.Drawing.Size(387, 50);
			this.textBoxComments.TabIndex = 5;
			this.textBoxComments.Text = "textBoxComments";
			this.textBoxComments.TextChanged += new System.EventHandler(this.textBoxes_TextChanged);
			this.textBoxComments.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.textBox_KeyPress);
			this.textBoxComments.Leave += new System.EventHandler(this.textBox_Leave);
			// 
			// EditorProjectStatus
			// 
			this.AutoScroll = true;
			this.AutoScrollMinSize = new System.Drawing.Size(448, 80);
			this.Controls.Add(this.textBoxComments);
			this.Controls.Add(this.textBoxProject);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.label1);
			this.Font = new System.Drawing.Font("Microsoft Sans Serif", 11F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.Name = "EditorProjectStatus";
			this.Size = new System.Drawing.Size(448, 80);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// Enter commits the text at once. It is swallowed in the name box but still reaches the
		/// multi-line comments box, which accepts returns.
		/// </summary>
		private void textBox_KeyPress(object sender, KeyPressEventArgs e) {
			if (e.KeyChar == '\r') {
				textBox_Leave(sender, null);
				if (!sender.Equals(textBoxComments)) {
					e.Handled  = true;
				}
			}
		}

		private void textBox_Leave(object sender, EventArgs e) {
			if (myProject == null) return;
			if (sender.Equals(textBoxProject)) {
			    string correctedString = textBoxProject.Text;
				// Long names are cut to 67 characters plus "...", so an 80-character name is
				// stored as exactly 70.
				if (correctedString.Length > 70) {
					correctedString = correctedString.Substring(0, 67) + "...";
				}
			    myProject.ArrayLabel = correctedString;
			}
			else if (sender.Equals(textBoxComments)) {
			    myProject.ProjectComment = textBoxComments.Text;
			}
		}

		/// <summary>
		/// Refreshes on every project property change, which overwrites any text not yet committed.
		/// </summary>
		private void myProject_SBPropertyChangedEvent(string property, object sender) {
            updateData();
		}

		private void textBoxes_TextChanged(object sender, EventArgs e) {
			dataChanged = true;
		}

	}
}
