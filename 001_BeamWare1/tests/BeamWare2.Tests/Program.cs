using System.Linq;
using System.Windows.Forms;
using BeamWare2.Objects;

namespace BeamWare2.Tests
{
    /// <summary>The program's main window as Program.Main starts it, and ways to reach its menus and views.</summary>
    internal static class Window
    {
        public static FormBeamWare2 Open()
        {
            FormBeamWare2 window = new FormBeamWare2();
            window.Show();
            return window;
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

        /// <summary>A menu item by the texts along its path, without the '&amp;' marks; the menus open on the way.</summary>
        public static ToolStripItem Menu(ToolStrip strip, params string[] path)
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
                    items = dropDown.DropDownItems;
                }
            }
            return item;
        }

        public static ToolStripItem Menu(FormBeamWare2 window, params string[] path)
        {
            return Menu(window.MainMenuStrip, path);
        }
    }
}
