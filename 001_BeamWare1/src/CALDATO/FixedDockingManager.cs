using System;
using System.Windows.Forms;

using Crownwood.Magic.Common;
using Crownwood.Magic.Docking;


namespace CALDATO
{
    /// <summary>
    /// Class extension that implements required fix
    /// </summary>
    public class FixedDockingManager : DockingManager
    {
        /// <summary>
        /// Nothing to add beyond the base docking manager setup.
        /// </summary>
        public FixedDockingManager(ContainerControl container, VisualStyle vs) : base (container, vs)
        {
            // intentionally left blank
        }

        // Fix to prevent minimize menu selection
        protected override void OnRestore(object sender, EventArgs e)
        {
            // intentionally left blank
        }

        /// <summary>
        /// After base handling, stops the content's window from being redocked. This assumes
        /// ParentWindowContent is a Window; the cast throws otherwise.
        /// </summary>
        public override void OnContentShown(Content c)
        {
            // Allow the base class to process its content shown event
            base.OnContentShown(c);

            // Find out where this Content is docked
            Window window = (Window)c.ParentWindowContent;

            window.RedockAllowed = false;
        }

        public override Window CreateWindowForContent(Content c, EventHandler contentClose, EventHandler restore, EventHandler invertAutoHide, ContextHandler showContextMenu)
        {
            // Give base behaviour chance to create the Window first of all
            Window newWindow = base.CreateWindowForContent(c, contentClose, restore, invertAutoHide, showContextMenu);

            // New windows start with redocking off, same as in OnContentShown.
            newWindow.RedockAllowed = false;

            // Return the window created to the caller
            return newWindow;
        }
    }
}
