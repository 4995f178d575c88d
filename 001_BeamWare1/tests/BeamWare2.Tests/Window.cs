using System.Linq;
using System.Windows.Forms;
using BeamWare2.Objects;

namespace BeamWare2.Tests
{
    /// <summary>The program's main window as Program.Main starts it, and ways to reach its menus and views.</summary>
    internal static class Window
    {
        private static readonly System.Collections.Generic.Dictionary<FormBeamWare2, RHProject> opened = new System.Collections.Generic.Dictionary<FormBeamWare2, RHProject>();

        public static FormBeamWare2 Open()
        {
            FormBeamWare2 window = new FormBeamWare2();
            window.Show();
            opened.Add(window, Project(window));
            return window;
        }

        /// <summary>
        /// Disposes the windows a test opened. The program has one window for its whole run, so its
        /// project stays subscribed to the unit changes, and the designer's event counter stays
        /// raised while another tab shows; here each window's project lets go of them and the next
        /// window starts from a counter of 0 again.
        /// </summary>
        public static void CloseAll()
        {
            foreach (var window in opened)
            {
                BeamWare1.SBTools.UnitChangedEvent -= window.Value.OnNetworkChange;
                window.Key.Dispose();
            }
            opened.Clear();
            BeamWare1.LineArrayApplication.SuspendEvents = 0;
        }

        public static T Find<T>(Control root) where T : Control
        {
            return All<T>(root).First();
        }

        public static System.Collections.Generic.IEnumerable<T> All<T>(Control root) where T : Control
        {
            foreach (Control c in root.Controls)
            {
                if (c is T) yield return (T)c;
                foreach (T inner in All<T>(c)) yield return inner;
            }
        }

        public static RHProject Project(FormBeamWare2 window)
        {
            return Find<BeamWare2.LayoutControl.LayoutControl>(window).Project;
        }

        /// <summary>
        /// Clicks the menu item found by the texts along its path (without the '&amp;' marks), as the
        /// user does: the menus on the way open (their DropDownOpening runs) and close again.
        /// </summary>
        public static ToolStripItem Click(ToolStrip strip, params string[] path)
        {
            System.Collections.Generic.List<ToolStripDropDownItem> opened = new System.Collections.Generic.List<ToolStripDropDownItem>();
            ToolStripItemCollection items = strip.Items;
            ToolStripItem item = null;
            foreach (string text in path)
            {
                item = items.Cast<ToolStripItem>().First(i => i.Text != null && i.Text.Replace("&", "") == text);
                ToolStripDropDownItem dropDown = item as ToolStripDropDownItem;
                if (dropDown != null && text != path[path.Length - 1])
                {
                    dropDown.ShowDropDown();
                    opened.Insert(0, dropDown);
                    items = dropDown.DropDownItems;
                }
            }
            foreach (ToolStripDropDownItem dropDown in opened) dropDown.HideDropDown();
            ContextMenuStrip context = strip as ContextMenuStrip;
            if (context != null) context.Close();
            item.PerformClick();
            return item;
        }

        public static ToolStripItem Click(FormBeamWare2 window, params string[] path)
        {
            return Click(window.MainMenuStrip, path);
        }

        /// <summary>The menu item found along the path, with the menus on the way opened and closed again.</summary>
        public static ToolStripItem Item(ToolStrip strip, params string[] path)
        {
            ToolStripItemCollection items = strip.Items;
            ToolStripItem item = null;
            foreach (string text in path)
            {
                item = items.Cast<ToolStripItem>().First(i => i.Text != null && i.Text.Replace("&", "") == text);
                ToolStripDropDownItem dropDown = item as ToolStripDropDownItem;
                if (dropDown != null)
                {
                    dropDown.ShowDropDown();
                    dropDown.HideDropDown();
                    items = dropDown.DropDownItems;
                }
            }
            return item;
        }

        /// <summary>A mouse event on the control, as the user's mouse raises it ("MouseDown", "MouseMove", ...).</summary>
        public static void Mouse(Control control, string what, MouseButtons button, int x, int y, int clicks = 1)
        {
            typeof(Control).GetMethod("On" + what, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                .Invoke(control, new object[] { new MouseEventArgs(button, clicks, x, y, 0) });
        }

        /// <summary>The panel of the Layout tab that shows the layout bitmap.</summary>
        public static PictureBox LayoutView(FormBeamWare2 window)
        {
            return Find<PictureBox>(Find<BeamWare2.LayoutControl.LayoutControl>(window));
        }
    }
}
