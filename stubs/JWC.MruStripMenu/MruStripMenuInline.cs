// Stand-in for the JWC "most recently used files" menu (MruStripMenuInline): the recent files are
// shown as numbered items in the owning menu, in place of a hidden placeholder item, and kept in
// the registry (values File1..FileN under the given key of HKEY_CURRENT_USER).
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;

namespace JWC
{
    public class MruStripMenuInline
    {
        public delegate void ClickedHandler(int number, string filename);

        private readonly ToolStripMenuItem owningMenu;
        private readonly ToolStripMenuItem placeholder;
        private readonly ClickedHandler clicked;
        private readonly string registryKeyName;
        private readonly int maxEntries;
        private readonly List<string> files = new List<string>();
        private readonly List<ToolStripMenuItem> items = new List<ToolStripMenuItem>();

        public MruStripMenuInline(ToolStripMenuItem owningMenu, ToolStripMenuItem recentFileMenuItem, ClickedHandler clickedHandler,
            string registryKeyName, bool loadFromRegistry, int maxEntries)
        {
            this.owningMenu = owningMenu;
            placeholder = recentFileMenuItem;
            clicked = clickedHandler;
            this.registryKeyName = registryKeyName;
            this.maxEntries = maxEntries;
            placeholder.Visible = false;
            if (loadFromRegistry)
            {
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(registryKeyName))
                {
                    for (int i = 1; key != null && i <= maxEntries; i++)
                    {
                        string file = key.GetValue("File" + i) as string;
                        if (!string.IsNullOrEmpty(file)) files.Add(file);
                    }
                }
            }
            Rebuild();
        }

        /// <summary>Puts the file at the top of the list; the oldest drops off beyond the maximum.</summary>
        public void AddFile(string filename)
        {
            RemoveFromList(filename);
            files.Insert(0, filename);
            if (files.Count > maxEntries) files.RemoveRange(maxEntries, files.Count - maxEntries);
            Rebuild();
        }

        public void RemoveFile(string filename)
        {
            RemoveFromList(filename);
            Rebuild();
        }

        public void SaveToRegistry()
        {
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(registryKeyName))
            {
                for (int i = 1; i <= maxEntries; i++)
                {
                    if (i <= files.Count) key.SetValue("File" + i, files[i - 1]);
                    else key.DeleteValue("File" + i, false);
                }
            }
        }

        private void RemoveFromList(string filename)
        {
            files.RemoveAll(delegate (string f) { return string.Equals(f, filename, StringComparison.OrdinalIgnoreCase); });
        }

        private void Rebuild()
        {
            foreach (ToolStripMenuItem item in items) owningMenu.DropDownItems.Remove(item);
            items.Clear();
            int at = owningMenu.DropDownItems.IndexOf(placeholder) + 1;
            for (int i = 0; i < files.Count; i++)
            {
                ToolStripMenuItem item = new ToolStripMenuItem("&" + (i + 1) + " " + Path.GetFileName(files[i]));
                item.ToolTipText = files[i];
                item.Tag = i;
                item.Click += OnItemClick;
                owningMenu.DropDownItems.Insert(at + i, item);
                items.Add(item);
            }
        }

        private void OnItemClick(object sender, EventArgs e)
        {
            int number = (int)((ToolStripMenuItem)sender).Tag;
            clicked(number, files[number]);
        }
    }
}
