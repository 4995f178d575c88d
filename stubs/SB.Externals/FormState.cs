// Stand-in for SB.Externals.FormState (window placement): when the form loads, it is put back where
// the values Window.Left, Window.Top, Window.Width, Window.Height and Window.State under the given
// key of HKEY_CURRENT_USER say (the form writes them when it closes); without them it keeps its
// default placement.
using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

namespace SB.Externals
{
    public class FormState
    {
        private readonly Form form;
        private readonly string registryKeyName;

        public FormState(Form form, string registryKeyName)
        {
            this.form = form;
            this.registryKeyName = registryKeyName;
            form.Load += OnLoad;
        }

        private void OnLoad(object sender, EventArgs e)
        {
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey(registryKeyName))
            {
                if (key == null || key.GetValue("Window.Width") == null) return;
                Rectangle bounds = new Rectangle(Convert.ToInt32(key.GetValue("Window.Left")), Convert.ToInt32(key.GetValue("Window.Top")),
                    Convert.ToInt32(key.GetValue("Window.Width")), Convert.ToInt32(key.GetValue("Window.Height")));
                form.StartPosition = FormStartPosition.Manual;
                form.Bounds = bounds;
                string state = Convert.ToString(key.GetValue("Window.State", "Normal"));
                form.WindowState = state == FormWindowState.Maximized.ToString() ? FormWindowState.Maximized : FormWindowState.Normal;
            }
        }
    }
}
