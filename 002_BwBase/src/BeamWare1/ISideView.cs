using System.Collections;
using System.Drawing;

namespace BwBase.BeamWare1
{
    /// <summary>
    /// Contract for items drawn in the side view of the array.
    /// </summary>
    public interface ISideView
    {
        /// <summary>
        /// Draws itselfs on a given canvas
        /// </summary>
        /// <param name="canvas">object to be drawn on</param>
        /// <param name="settings">various view settings</param>
        void drawOnSideView(Graphics canvas, float scale, Hashtable settings);


        /// <summary>
        /// Area the drawn item covers, in the coordinate space used for drawing.
        /// </summary>
        RectangleF GetBoundingBox();

        /// <summary>
        /// Raised so views can redraw when the item changes.
        /// </summary>
        event SideViewChangedDelegate SideViewChangedEvent;
        
    }

    public delegate void SideViewChangedDelegate(ISideView sender);
}
