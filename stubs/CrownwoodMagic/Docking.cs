// Stand-in for the Crownwood.Magic docking library: the members BeamWare calls. Contents are docked
// in tabbed windows along the sides of the host container, with a splitter towards the inner control;
// floating and auto-hide are not offered.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Crownwood.Magic.Common;

namespace Crownwood.Magic.Common
{
    public enum VisualStyle { IDE, Plain }
}

namespace Crownwood.Magic.Controls
{
    /// <summary>
    /// A panel that paints a frame of BorderWidth pixels in its BackColor around its inside.
    /// </summary>
    public class BorderForControl : Panel
    {
        private int borderWidth = 2;

        public int BorderWidth
        {
            get { return borderWidth; }
            set { borderWidth = value; Padding = new Padding(value); Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (Pen p = new Pen(BackColor, borderWidth))
                e.Graphics.DrawRectangle(p, borderWidth / 2f, borderWidth / 2f, Width - borderWidth, Height - borderWidth);
        }
    }
}

namespace Crownwood.Magic.Docking
{
    public enum State { Floating, DockTop, DockBottom, DockLeft, DockRight }

    public delegate void ContextHandler(Point screenPos);

    /// <summary>
    /// A control shown by the docking manager, with its title.
    /// </summary>
    public class Content
    {
        protected DockingManager _manager;
        protected Control _control;
        protected string _title = "";
        protected string _fullTitle = "";
        protected bool _autoHidden = false;
        protected WindowContent _parentWindowContent;
        internal TabPage page;

        public Content(DockingManager manager, Control control) : this(manager, control, "") { }

        public Content(DockingManager manager, Control control, string title)
        {
            _manager = manager;
            _control = control;
            _title = title;
            _fullTitle = title;
        }

        public Control Control
        {
            get { return _control; }
            set
            {
                _control = value;
                if (page != null && !page.Controls.Contains(value)) { page.Controls.Clear(); value.Dock = DockStyle.Fill; page.Controls.Add(value); }
            }
        }

        public string Title
        {
            get { return _title; }
            set { _title = value; if (page != null) page.Text = value; }
        }

        public string FullTitle
        {
            get { return _fullTitle; }
            set { _fullTitle = value; if (page != null) page.ToolTipText = value; }
        }

        public bool Visible { get { return page != null && page.Parent != null; } }

        /// <summary>True while the content sits in a docked window (it is never floating here).</summary>
        public bool Docked { get { return _parentWindowContent != null; } }

        public bool HideButton { get; set; }
        public Size DisplaySize { get; set; }
        public Size FloatingSize { get; set; }
        public Size AutoHideSize { get; set; }

        public WindowContent ParentWindowContent
        {
            get { return _parentWindowContent; }
            internal set { _parentWindowContent = value; }
        }

        /// <summary>Makes this content the selected one of its window.</summary>
        public void BringToFront()
        {
            if (_parentWindowContent != null) _parentWindowContent.Select(this);
        }
    }

    public class Window : Panel
    {
        public bool RedockAllowed { get; set; } = true;
    }

    public class WindowContent : Window
    {
        public State State;
        public readonly List<Content> Contents = new List<Content>();

        internal virtual void Add(Content c) { Contents.Add(c); c.ParentWindowContent = this; }
        internal virtual void Remove(Content c) { }
        internal virtual void Select(Content c) { }
    }

    /// <summary>
    /// Shows its contents as the pages of a tab control.
    /// </summary>
    public class WindowContentTabbed : WindowContent
    {
        private readonly TabControl tabs = new TabControl();

        public WindowContentTabbed()
        {
            tabs.Dock = DockStyle.Fill;
            Controls.Add(tabs);
        }

        public Content CurrentContent
        {
            get
            {
                foreach (Content c in Contents)
                    if (c.page == tabs.SelectedTab) return c;
                return null;
            }
        }

        internal override void Add(Content c)
        {
            base.Add(c);
            c.page = new TabPage(c.Title);
            c.page.ToolTipText = c.FullTitle;
            c.Control.Dock = DockStyle.Fill;
            c.page.Controls.Add(c.Control);
            Unfocused(delegate { tabs.TabPages.Add(c.page); });
        }

        internal override void Remove(Content c)
        {
            Unfocused(delegate
            {
                tabs.TabPages.Remove(c.page);
                // Mono keeps the index of a removed selected page without showing the page now there.
                int selected = tabs.SelectedIndex;
                tabs.SelectedIndex = -1;
                tabs.SelectedIndex = selected;
            });
            Visible = tabs.TabPages.Count > 0;
        }

        /// <summary>
        /// Mono's tab control takes the focus whenever its selection changes; pages come and go while
        /// the user edits elsewhere, so they change while it cannot take it.
        /// </summary>
        private void Unfocused(MethodInvoker change)
        {
            tabs.Enabled = false;
            change();
            tabs.Enabled = true;
        }

        internal void Show(Content c)
        {
            if (!tabs.TabPages.Contains(c.page)) Unfocused(delegate { tabs.TabPages.Add(c.page); });
            Visible = true;
        }

        internal override void Select(Content c)
        {
            if (tabs.TabPages.Contains(c.page)) tabs.SelectedTab = c.page;
        }
    }

    /// <summary>
    /// Docks contents in tabbed windows on the sides of a container; the InnerControl fills the rest.
    /// </summary>
    public class DockingManager
    {
        private readonly ContainerControl container;
        private readonly Dictionary<State, WindowContentTabbed> windows = new Dictionary<State, WindowContentTabbed>();
        private Control innerControl;

        public readonly List<Content> Contents = new List<Content>();
        public bool ZoneMinMax { get; set; } = true;
        public bool AutoResize { get; set; } = true;

        public DockingManager(ContainerControl container, VisualStyle vs)
        {
            this.container = container;
        }

        public Control InnerControl
        {
            get { return innerControl; }
            set { innerControl = value; }
        }

        protected virtual void OnRestore(object sender, EventArgs e) { }

        public virtual void OnContentShown(Content c) { }

        public virtual Window CreateWindowForContent(Content c, EventHandler contentClose, EventHandler restore, EventHandler invertAutoHide, ContextHandler showContextMenu)
        {
            return new WindowContentTabbed();
        }

        /// <summary>
        /// Puts the content into the window docked at the given side, creating that window (with a
        /// splitter) on first use.
        /// </summary>
        public WindowContent AddContentWithState(Content c, State state)
        {
            if (!Contents.Contains(c)) Contents.Add(c);
            WindowContentTabbed w;
            if (!windows.TryGetValue(state, out w))
            {
                w = (WindowContentTabbed)CreateWindowForContent(c, null, null, null, null);
                w.State = state;
                DockStyle dock = state == State.DockLeft ? DockStyle.Left : state == State.DockRight ? DockStyle.Right : state == State.DockTop ? DockStyle.Top : DockStyle.Bottom;
                w.Dock = dock;
                Size size = c.DisplaySize.IsEmpty ? new Size(200, 150) : c.DisplaySize;
                if (dock == DockStyle.Left || dock == DockStyle.Right) w.Width = size.Width; else w.Height = size.Height;
                Splitter s = new Splitter();
                s.Dock = dock;
                container.Controls.Add(w);
                container.Controls.Add(s);
                s.BringToFront();
                if (innerControl != null) innerControl.BringToFront();
                windows[state] = w;
            }
            w.Add(c);
            OnContentShown(c);
            return w;
        }

        public void ShowContent(Content c)
        {
            WindowContentTabbed w = c.ParentWindowContent as WindowContentTabbed;
            if (w != null) { w.Show(c); OnContentShown(c); }
        }

        public void HideContent(Content c)
        {
            if (c.ParentWindowContent != null) c.ParentWindowContent.Remove(c);
        }

        /// <summary>
        /// The layout as text lines "title|state|shown|width|height", one per content.
        /// </summary>
        public byte[] SaveConfigToArray()
        {
            StringBuilder sb = new StringBuilder();
            foreach (Content c in Contents)
            {
                Control w = c.ParentWindowContent;
                sb.Append(c.Title).Append('|').Append(w == null ? State.Floating : ((WindowContent)w).State).Append('|')
                  .Append(c.Visible ? 1 : 0).Append('|').Append(w == null ? 0 : w.Width).Append('|').Append(w == null ? 0 : w.Height).Append('\n');
            }
            return Encoding.UTF8.GetBytes(sb.ToString());
        }

        /// <summary>
        /// Applies a layout written by SaveConfigToArray to the contents of the same titles.
        /// </summary>
        public void LoadConfigFromArray(byte[] config)
        {
            foreach (string line in Encoding.UTF8.GetString(config).Split('\n'))
            {
                string[] f = line.Split('|');
                if (f.Length != 5) continue;
                foreach (Content c in Contents)
                {
                    if (c.Title != f[0] || c.ParentWindowContent == null) continue;
                    if (f[2] == "1") ShowContent(c); else HideContent(c);
                    Control w = c.ParentWindowContent;
                    if (w.Dock == DockStyle.Left || w.Dock == DockStyle.Right) w.Width = int.Parse(f[3]); else w.Height = int.Parse(f[4]);
                }
            }
        }
    }
}
