using System.Collections.Generic;
using System.Collections;
using System.Drawing;

using BwBase.BeamWare1;
using CALDATO;

namespace BeamWare1
{
    /// <summary>
    /// A loudspeaker box type with its shape and its acoustic sources.
    /// </summary>
    public class BoxType : ISideView
    {
        /// <summary>
        /// Parallel to sourcePosition: index i in both lists describes the same source. Only
        /// AddAcousticSource adds to them, and it adds to both, so their lengths always match.
        /// </summary>
        private List<AcousticSourceType> sourceProperties;
        private List<Point3D> sourcePosition;

        public event SideViewChangedDelegate SideViewChangedEvent;

        private string key = "[unnamed]";
        private System.Drawing.Drawing2D.GraphicsPath shape = new System.Drawing.Drawing2D.GraphicsPath();

        /// <summary>
        /// Both source lists start empty, so getSourceCount() is 0 until AddAcousticSource is
        /// called.
        /// </summary>
        public BoxType(string theKey)
        {
            key = theKey;
            sourceProperties = new List<AcousticSourceType>();
            sourcePosition = new List<Point3D>();
        }

        public string Key
        {
            get { return this.key; }
        }

        public System.Drawing.Drawing2D.GraphicsPath Shape
        {
            get { return shape; }
        }

        public void drawOnSideView(System.Drawing.Graphics canvas, float scale, Hashtable settings)
        {
            // The pen width is divided by scale so the outline keeps roughly the same on-screen
            // thickness under the canvas scale.
            Pen aPen = new Pen(System.Drawing.Color.Blue, 1.0f / scale);
            canvas.FillPath(System.Drawing.Brushes.LightGray, shape);
            canvas.DrawPath(aPen, shape);
            aPen.Dispose();
        }

        public System.Drawing.RectangleF GetBoundingBox()
        {
            return Shape.GetBounds();
        }

        /// <summary>
        /// Add an acoustic source to the box
        /// </summary>
        /// <param name="aSourceType">The type of the acoustic source</param>
        /// <param name="aSourcePosition">The position of the source relatively to the box type</param>
        public void AddAcousticSource(AcousticSourceType aSourceType, Point3D aSourcePosition)
        {
            sourceProperties.Add(aSourceType);
            sourcePosition.Add(aSourcePosition);
        }

        /// <summary>
        /// Get the count of acoustic sources in this box type
        /// </summary>
        public int getSourceCount()
        {
            return sourceProperties.Count;
        }

        /// <summary>
        /// Get the properties of a source
        /// </summary>
        /// <param name="index">The index of the source</param>
        public AcousticSourceType getSourceProperties(int index)
        {
            // index must be in 0..getSourceCount()-1, otherwise List throws
            // ArgumentOutOfRangeException.
            return sourceProperties[index];
        }

        /// <summary>
        /// Get the position of an acoustic source in this box type
        /// </summary>
        /// <param name="index">The index of the source</param>
        /// <returns></returns>
        public Point3D getSourcePosition(int index)
        {
            return sourcePosition[index];
        }

    }
}
