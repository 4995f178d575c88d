using System;
using System.Windows.Forms;

namespace BeamWare2 {
    /// <summary>
    /// provides a form to choose which Data are to be loaded from network  
    /// </summary>
    public partial class FormSelectReadNetworkMode : Form {
        public FormSelectReadNetworkMode() {
            InitializeComponent();
        }

        /// <summary>
        /// result, must be read, if user pressed OK
        /// </summary>
        public string ReadMode {
            get {
                // The returned strings are this form's result, so renaming one changes what the
                // caller gets. Radio buttons in one container exclude each other; "Error" comes
                // back only when none is checked.
                if (radioButtonNewProject.Checked) return "NewProjectFromNetwork";
                else if (radioButtonScanArrays.Checked) return "ScanForArrays";
                else if (radioButtonScanColumns.Checked) return "ScanForColumns";
                else return "Error";
            }
        }

        /// <summary>
        /// Each description label selects its radio button when clicked, so the whole text works as
        /// a click target.
        /// </summary>
        private void label1_Click(object sender, EventArgs e) {
            radioButtonScanColumns.Checked = true;
        }

        private void label2_Click(object sender, EventArgs e) {
            radioButtonScanArrays.Checked = true;
        }

        private void label3_Click(object sender, EventArgs e) {
            radioButtonNewProject.Checked = true;
        }
    }
}
