/*
 * Chooses tick spacing and draws ticks, numeric labels and optional grid lines for a plot that
 * maps a real-unit area onto a pixel canvas. update picks a spacing per axis from the real extent
 * and the measured label sizes, sizes the two label bands and the clip rectangle, and fills the X
 * and Y tick-value lists. Paint reruns update every time and then draws from those lists onto the
 * Graphics passed to the constructor. X labels sit in a band xlabelheight pixels high at the low-y
 * edge, Y labels in a band ylabelwidth pixels wide at the left, and the rest is the clip
 * rectangle.
 */
using System;
using System.Collections.Generic;
using System.Drawing;

namespace BeamWare1
{
    public class SBGrid
    {
        /// <summary>
        /// Pixel rectangle of the whole plot, label bands included; only its Width and Height are
        /// read.
        /// </summary>
        private Rectangle myCanvas;
        /// <summary>
        /// Visible range in data units; X/Y are the low ends and Width/Height the spans mapped onto
        /// the canvas.
        /// </summary>
        private RectangleF myRealArea;
        private Font myFont;
        private List<float> x;
        private List<float> y;
        /// <summary>
        /// Pixel sizes of the label bands: the tallest X label plus 5 and the widest Y label plus
        /// 5.
        /// </summary>
        private int xlabelheight, ylabelwidth;
        private Graphics myGraphics;
        private Rectangle clip;
        public Rectangle xAxisClip, yAxisClip;
        private bool forceSameIntervall = false;
        private bool withGridLines = false;
        private string unitX = "";
        private string unitY = "";
        /// <summary>
        /// Required ratio of pixel tick spacing to label size; at 1.5 the gap between ticks must be
        /// at least one and a half labels wide.
        /// </summary>
        private float marginX = 1.5F;
        private float marginY = 1.5F;
        /// <summary>
        /// Decimal places used in the labels, derived from the chosen spacing.
        /// </summary>
        private int digitsX = 0;
        private int digitsY = 0;

        public SBGrid(Graphics g, Rectangle canvas, RectangleF realArea)
        {
            myCanvas = canvas;
            myGraphics = g;
            myRealArea = realArea;
            myFont = SBTools.SmallFont;
            x = new List<float>();
            y = new List<float>();
            // Runs the layout at once so Clip, X and Y hold values before the first Paint.
            update();
        }

        public float MarginX
        {
            get { return marginX; }
            set { marginX = value; }
        }

        public float MarginY
        {
            get { return marginY; }
            set { marginY = value; }
        }

        public void update()
        {
            // Candidate multipliers of deltax, the power of ten at or below the span (span 37
            // gives 10, so 1, 2, 4, 5, 10, 20 and 50 are tried). They are tried smallest first, so
            // the first that leaves room for the labels gives the densest ticks, and if none fits
            // the loop ends on 5 times deltax.
            double[] log = { 0.1, 0.2, 0.4, 0.5, 1, 2, 5 };
            ///////////// X - AXIS ///////////////
            float deltax = (float)System.Math.Pow(10, (int)(System.Math.Log10(myRealArea.Width)));
            float factorx = 1.0F;
            // A scratch bitmap supplies a Graphics for MeasureString so measuring does not draw on
            // myGraphics; both are disposed after the two loops.
            Bitmap tempBitmap = new Bitmap(100, 100);
            Graphics temp = Graphics.FromImage(tempBitmap);
            // Not reset between candidates, so each test uses the largest label measured over
            // every spacing tried so far.
            SizeF maxXLabelSize = new SizeF(0, 0);
            int xstart = 0, xend = 0;
            for (int i = 0; i < log.Length; i++)
            {
                factorx = (float)log[i] * deltax;
                // Spacings of 1 or more get no decimals; otherwise the digit count is the ceiling
                // of -log10, e.g. 0.2 gives 1 and 0.05 gives 2. The 1.001 factor keeps a float
                // just under a power of ten, such as 0.01F, from giving one digit too many.
                digitsX = (factorx >= 1F) ? 0 : (int)Math.Ceiling(Math.Abs(Math.Log10(factorx * 1.001F)));
                // Index range of the tick multiples inside the area; X 0.3 to 9.8 with spacing 2
                // gives j from 1 to 4, i.e. ticks 2, 4, 6 and 8.
                xstart = (int)Math.Ceiling(myRealArea.X / factorx);
                xend = (int)Math.Floor((myRealArea.X + myRealArea.Width) / factorx);
                for (int j = xstart; j <= xend; j++)
                {
                    float xvalue = (j * factorx);
                    SizeF size = temp.MeasureString(String.Format("{0:F" + digitsX + "}", xvalue), myFont);
                    maxXLabelSize.Width = Math.Max(size.Width, maxXLabelSize.Width);
                    maxXLabelSize.Height = Math.Max(size.Height, maxXLabelSize.Height);
                }
                xlabelheight = (int)maxXLabelSize.Height + 5;
                // The right side is the pixel gap between ticks. With 400 px for a span of 37,
                // spacing 1 is 10.8 px and spacing 2 is 21.6 px, so 14 px labels times 1.5 (21 px)
                // stop the search at 2.
                if (maxXLabelSize.Width * marginX < factorx * this.myCanvas.Width / this.myRealArea.Width)
                    break;
            }
            ///////////// Y - AXIS ///////////////
            float deltay = (float)System.Math.Pow(10, (int)(System.Math.Log10(myRealArea.Height)));
            float factory = 1.0F;
            SizeF maxYLabelSize = new SizeF(0, 0);
            int ystart = 0, yend = 0;
            // Same search for the Y axis, but label heights are tested against the vertical pixel
            // gap, and the measured text includes the Y unit, as Paint draws it.
            for (int i = 0; i < log.Length; i++)
            {
                factory = (float)log[i] * deltay;
                digitsY = (factory >= 1F) ? 0 : (int)Math.Ceiling(Math.Abs(Math.Log10(factory * 1.001F)));
                ystart = (int)Math.Ceiling(myRealArea.Y / factory);
                yend = (int)Math.Floor((myRealArea.Y + myRealArea.Height) / factory);
                for (int j = ystart; j <= yend; j++)
                {
                    float yvalue = (j * factory);
                    String text = String.Format("{0:F" + digitsY + "}", yvalue);
                    if (unitY.Length > 0)
                        text += " " + unitY;
                    SizeF size = temp.MeasureString(text, myFont);
                    maxYLabelSize.Width = Math.Max(size.Width, maxYLabelSize.Width);
                    maxYLabelSize.Height = Math.Max(size.Height, maxYLabelSize.Height);
                }
                this.ylabelwidth = (int)maxYLabelSize.Width + 5;

                if (maxYLabelSize.Height * marginY < factory * this.myCanvas.Height / this.myRealArea.Height)
                    break;
            }

            temp.Dispose();
            tempBitmap.Dispose();

            // Define clipping rectangle
            this.clip = new Rectangle(ylabelwidth, xlabelheight, myCanvas.Width - ylabelwidth, myCanvas.Height - xlabelheight);
            // The Y band runs down the left beside the clip area, and the X band runs along the
            // low-y edge under it.
            yAxisClip = new Rectangle(0, xlabelheight, ylabelwidth, clip.Height);
            xAxisClip = new Rectangle(ylabelwidth, 0, clip.Width, xlabelheight);

            // Sets the Y decimals from the spacing finally chosen by the loop.
            if (factory >= 1F)
                this.digitsY = 0;
            else
                this.digitsY = (int)Math.Ceiling(Math.Abs(Math.Log10(factory * 1.001F)));
            // Recomputes the tick range from the final X spacing, since the loop variables may
            // belong to a later candidate only when no break happened.
            xstart = (int)Math.Ceiling(myRealArea.X / factorx);
            xend = (int)Math.Floor((myRealArea.X + myRealArea.Width) / factorx);

            x.Clear();
            for (int i = xstart; i <= xend; i++)
            {
                x.Add(factorx * i);
            }

            ystart = (int)Math.Ceiling(myRealArea.Y / factory);
            yend = (int)Math.Floor((myRealArea.Y + myRealArea.Height) / factory);
            y.Clear();
            for (int i = ystart; i <= yend; i++)
            {
                y.Add(factory * i);
            }
        }

        public void Paint()
        {
            // Layout is redone on every paint, so changes to font, margins or units show without
            // an explicit update.
            update();
            // Nothing is drawn for a zero-width or zero-height area, because the position mapping
            // below divides by these spans.
            if (myRealArea.Width == 0 || myRealArea.Height == 0) return;
            StringFormat sf_left = new StringFormat();
            StringFormat sf_right = new StringFormat();
            sf_left.Alignment = StringAlignment.Center;
            sf_left.LineAlignment = StringAlignment.Near;

            for (int i = 0; i < x.Count; i++)
            {
                // Linear map from data to pixels across the width right of the Y band: X 0, width
                // 10, canvas 400, band 40 puts value 5 at 40 + 0.5*360 = 220.
                int left = ylabelwidth + (int)((x[i] - myRealArea.X) / myRealArea.Width * (myCanvas.Width - ylabelwidth));
                myGraphics.DrawLine(Pens.Black, left, xlabelheight, left, xlabelheight - 4);
                if (withGridLines)
                    myGraphics.DrawLine(Pens.LightGray, left, clip.Y, left, clip.Y + clip.Height);
                System.Drawing.Drawing2D.GraphicsContainer cont = myGraphics.BeginContainer();
                // Inside the container the caller's transform is cleared, so the label anchor is
                // in untransformed coordinates; EndContainer restores the previous state.
                myGraphics.ResetTransform();
                myGraphics.TranslateTransform(left, xlabelheight - 4);
                // Mirrors the y axis around the anchor so the text is not drawn upside down
                // relative to the flipped tick geometry.
                myGraphics.MultiplyTransform(new System.Drawing.Drawing2D.Matrix(1, 0, 0, -1, 0, 0));
                String text = String.Format("{0:F" + digitsX + "}", (x[i]));
                // The X unit is appended only to the second-to-last label, so a single tick never
                // shows it.
                if (i == x.Count - 2)
                {
                    if (unitX.Length > 0)
                        text += " " + unitX;
                }
                myGraphics.DrawString(text, myFont, Brushes.Black, 0, 0, sf_left);
                myGraphics.EndContainer(cont);
            }

            sf_right.Alignment = StringAlignment.Far;
            sf_right.LineAlignment = StringAlignment.Center;
            for (int i = 0; i < y.Count; i++)
            {
                int bottom = xlabelheight + (int)((y[i] - myRealArea.Y) / myRealArea.Height * (myCanvas.Height - xlabelheight));
                // Stops drawing Y ticks once a position falls outside 0..10000 pixels.
                if (bottom < 0 || bottom > 10000)             
                    break;
                myGraphics.DrawLine(Pens.Black, ylabelwidth - 4, bottom, ylabelwidth, bottom);
                if (withGridLines)
                    myGraphics.DrawLine(Pens.LightGray, clip.X, bottom, clip.X + clip.Width, bottom);
                System.Drawing.Drawing2D.GraphicsContainer cont = myGraphics.BeginContainer();
                myGraphics.TranslateTransform(ylabelwidth - 4, bottom);
                myGraphics.MultiplyTransform(new System.Drawing.Drawing2D.Matrix(1, 0, 0, -1, 0, 0));
                String text = String.Format("{0:F" + digitsY + "}", y[i]);
                if (unitY.Length > 0)
                    text += " " + unitY;
                myGraphics.DrawString(text, myFont, Brushes.Black, 0, 0, sf_right);
                myGraphics.EndContainer(cont);
            }
            // Frames the plot area last so the border lies over the grid lines.
            myGraphics.DrawRectangle(Pens.Black, clip);
        }

        public Font Font
        {
            get { return this.myFont; }
            // Does not rerun update; the new font affects layout at the next Paint.
            set { this.myFont = value; }
        }
        public Rectangle Clip
        {
            get { return this.clip; }
        }
        public bool ForceSameIntervall
        {
            get { return this.forceSameIntervall; }
            set
            {
                // Reruns update only when the value actually changes.
                if (forceSameIntervall != value)
                {
                    forceSameIntervall = value;
                    update();
                }
            }

        }
        public float[] X
        {
            // ToArray returns a fresh copy, so callers cannot change the tick list.
            get { return this.x.ToArray(); }
        }
        public float[] Y
        {
            get { return this.y.ToArray(); }
        }
        public bool WithGridLines
        {
            get { return this.withGridLines; }
            set
            {
                withGridLines = value;
            }
        }
        public String UnitX
        {
            get { return unitX; }
            set { unitX = value; }
        }
        public String UnitY
        {
            get { return unitY; }
            set { unitY = value; }
        }
    }
}
