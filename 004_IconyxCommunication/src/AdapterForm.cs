/*
 * Shows a fixed dialog listing network adapter names for the user to pick one. Callers fill it
 * with AddAdapterNames and, after OK, read the chosen position back with SelectedAdapter.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace IconyxCommunication
{
    public partial class AdapterForm : Form
    {
        #region Constructor

        public AdapterForm()
        {
            InitializeComponent();
        }

        #endregion Constructor

        #region Public Methods

        public void AddAdapterNames( string[] names )
        {
            DeviceList.Items.Clear();
            DeviceList.Items.AddRange( names );
        }

        public int SelectedAdapter()
        {
            // This is -1 when no item has been chosen.
            return DeviceList.SelectedIndex;
        }

        #endregion Public Methods
    }
}
