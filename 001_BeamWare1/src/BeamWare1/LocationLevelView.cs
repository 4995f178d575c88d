/*
 * Draws, in a scrollable panel, one line graph per audience area of the registered project,
 * plotting the computed level in dB against horizontal position. The constructor and
 * registerProject hook unit, frequency, scaling and calculator notifications, and all of them lead
 * to DoRefresh and a repaint. OnPaint rebuilds the bitmap through UpdatePaintBitmap on every
 * paint. That method sets the axis ranges, draws the grid through SBGrid, draws the curves and
 * remembers the Y-axis rectangle. Mouse moves and left clicks inside that rectangle change the
 * cursor and raise SBPropertyChangedEvent.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Collections.Generic;
using System.Windows.Forms;

namespace BeamWare1
{
    /// <summary>
    /// Constructs a graph for showing the lobe dynamics along an audience area
    /// </summary>
    public class LocationLevelView : System.Windows.Forms.Panel
    {
        /// <summary>
        /// Raised with "LevelView.YAxisClicked" when the Y axis is left-clicked, unless
        /// LineArrayApplication.SuspendEvents is nonzero.
        /// </summary>
        public event SBPropertyChangedEventHandler SBPropertyChangedEvent;

        /// <summary>
        /// Gap in pixels left on every side between the control edge and the grid.
        /// </summary>
        private int margin = 5;
        private BW1Project myProject = null;

        /// <summary>
        /// Y-axis area in top-down control coordinates, used for hit testing; it stays empty until
        /// a draw reaches the grid.
        /// </summary>
        private Rectangle clipYAxis = Rectangle.Empty;
        /// <summary>
        /// Last completely drawn image; null tells the PaintBitmap getter to build a new one.
        /// </summary>
        private Bitmap paintBitmap = null;

        /// <summary>
        /// Re-entrancy guard so a paint triggered during a build does not start a second build.
        /// </summary>
        private bool updating = false;

        /// <summary>
        /// Constructor that takes a Project object of the BeamWare project
        /// </summary>
        /// <param name="aProject"></param>
        public LocationLevelView(BW1Project aProject)
        {
            // Set up the control
            this.BackColor = Color.White;

            // set min size for area that will be scrollable, ie
            // client area + scroll bars
            this.AutoScrollMinSize = new System.Drawing.Size(150, 85);
            // Both handlers match DoRefresh's parameterless signature, so a unit or frequency
            // change redraws the graph with the new axis unit or frequency.
            SBTools.UnitChangedEvent += new UnitChangedEventHandler(DoRefresh);
            SBTools.FrequencyChangedEvent += new SelectedFrequenzChangedEventHandler(DoRefresh);
            
            // Settings scaling changes go through the same string filter as project property
            // changes.
            LineArrayApplication.Settings.ScalingChanged += new SBPropertyChangedEventHandler(OnScalingChangedEvent);

            // Registering attaches this view to the project's pressure calculator and activates
            // it.
            registerProject(aProject);

            // Double-buffered user painting with no separate background erase keeps the bitmap
            // blit from flickering.
            this.SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            this.SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
            this.SetStyle(ControlStyles.UserPaint, true);
            this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);

        }

        /// <summary>
        /// Does nothing when the same project is registered again. Otherwise it unsubscribes from
        /// and deactivates the old project's calculator before taking the new one, so only one
        /// calculator feeds this view.
        /// </summary>
        public void registerProject(BW1Project aProject)
        {
            if (myProject != aProject)
            {
                if (myProject != null)
                {
                    myProject.AreaPressureCalculator.PressureCalculatorEvent -= new PressureCalculatorDelegate(DoRefresh);
                    myProject.AreaPressureCalculator.IsActivated = false;
                    myProject.SBPropertyChangedEvent-=new SBPropertyChangedEventHandler(OnScalingChangedEvent);
                }

                myProject = aProject;
                myProject.AreaPressureCalculator.PressureCalculatorEvent += new PressureCalculatorDelegate(DoRefresh);
                myProject.AreaPressureCalculator.IsActivated = true;
                myProject.SBPropertyChangedEvent+=new SBPropertyChangedEventHandler(OnScalingChangedEvent);
            }
        }

        #region Event Handling

        /// <summary>
        /// This function is called when the project changed and the display needs to be updated.
        /// </summary>
        public void DoRefresh()
        {
            // Calculator events can arrive on a worker thread; Invoke moves the repaint onto the
            // control's UI thread.
            if (this.InvokeRequired)
            {
                this.Invoke(new MethodInvoker(Refresh));
            }
            else
            {
                paintBitmap = null;
                Refresh();
            }
        }

        /// <summary>
        /// Constructs a new display on a form resize.
        /// </summary>
        /// <param name="e">Event arguments</param>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            // The bitmap size depends on ClientSize, so a resize needs a full redraw.
            Refresh();
        }

        /// <summary>
        /// Builds the image on demand when none is cached; it can still return null if no
        /// calculator result exists yet.
        /// </summary>
        public Bitmap PaintBitmap
        {
            get
            {
                if (paintBitmap == null) {UpdatePaintBitmap();}
                return paintBitmap;
            }
        }

        private void UpdatePaintBitmap()
        {
            // A nested call returns at once and leaves the current build to finish.
            if (updating) return;
            updating = true;

            try
            {
                Size size = new Size();

                // Each dimension takes the larger of the client size and the scroll minimum; for
                // example, a 100×200 client gives a 150×200 bitmap.
                size.Width = ((this.AutoScrollMinSize.Width > this.ClientSize.Width) ? this.AutoScrollMinSize.Width : this.ClientSize.Width);
                size.Height = ((this.AutoScrollMinSize.Height > this.ClientSize.Height) ? this.AutoScrollMinSize.Height : this.ClientSize.Height);
                Bitmap bitmap = new Bitmap(size.Width, size.Height, PixelFormat.Format32bppArgb);

                Graphics graphics = Graphics.FromImage(bitmap);

                graphics.FillRectangle(Brushes.White, 0, 0, bitmap.Width, bitmap.Height);

                graphics.SmoothingMode = SmoothingMode.AntiAlias;

                // After the scroll offset, the Y axis is mirrored and shifted by the height, so y
                // grows upward from the bitmap's bottom edge and data values map directly to pixel
                // heights.
                graphics.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y);

                graphics.MultiplyTransform(new Matrix(1, 0, 0, -1, 0, 0));
                graphics.TranslateTransform(0, -size.Height);

                // Holds one level array per audience area, in the same order as the area indices
                // used in the drawing loop.
                List<float[]> color_matrix = new List<float[]>();
                // The Y limits start crossed (200 over 0) and the X limits start as the bounding
                // box reversed, so the first real values replace them through Min and Max.
                float YMIN = 200.0f;
                float YMAX = 0.0f;
                float XMIN = myProject.GetBoundingBox().Right;
                float XMAX = myProject.GetBoundingBox().Left;

                // Without a calculator result the method returns and the previous bitmap remains.
                if (myProject.AreaPressureCalculator.HasResult)
                {
                    for (int i = 0; i < myProject.AudienceAreaCount; i++)
                    {
                        // Levels for area i at the selected frequency and averaging, with or
                        // without pre-EQ and A-weighting as currently chosen.
                        float[] pressures = myProject.AreaPressureCalculator.getAudienceAreaPegel(i,myProject.Array.WithPreEQ,SBTools.SelectedFrequencyIndex,SBTools.SelectedMappingAveragingIndex,SBTools.AWeighted);
                        color_matrix.Add(pressures);

                        if(LineArrayApplication.Settings.LevelViewScaleAutomatically)
                        {
                            YMIN=Math.Min(YMIN,SBTools.GetMinInArray(pressures));
                            YMAX=Math.Max(YMAX,SBTools.GetMaxInArray(pressures));
                        }

                        // P1.X is treated as the area's left end and P2.X as its right end.
                        XMIN=Math.Min(XMIN,myProject.GetAudienceArea(i).P1.X);
                        XMAX=Math.Max(XMAX,myProject.GetAudienceArea(i).P2.X);
                    }
                }
                else
                {
                    updating = false;
                    return;
                }

                // Limits that are still crossed mean no level moved them, so nothing is drawn.
                if(LineArrayApplication.Settings.LevelViewScaleAutomatically && YMIN>YMAX)
                {
                    updating = false;
                    return;
                }

                if(LineArrayApplication.Settings.LevelViewScaleAutomatically)
                {
                    // A flat data range would give a zero divisor for scale_Y below.
                    if(YMIN==YMAX)
                    {
                        updating=false;
                        return;
                    }

                    if(LineArrayApplication.Settings.LevelViewScaleFixedRange)
                    {
                        // Rounds the top up to a multiple of the round-up step, then hangs the
                        // fixed range below it. For example, 93.2 with step 5 becomes 94, then 95;
                        // with range 30 the bottom is 65.
                        YMAX=(float)Math.Ceiling(YMAX);
                        if(YMAX%LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp!=0)
                        {
                            YMAX+=LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp-YMAX%LineArrayApplication.Settings.LevelViewScaleFixedRangeRoundUp;
                        }
                        YMIN=YMAX-LineArrayApplication.Settings.LevelViewScaleFixedRangeRange;
                    }
                    else
                    {
                        // Adds a 5% margin. With 80..100 dB, YMIN becomes 79, and YMAX is then
                        // padded by 5% of the new span 21, giving 101.05.
                        YMIN-=0.05f*(YMAX-YMIN);
                        YMAX+=0.05f*(YMAX-YMIN);
                    }
                }
                else
                {
                    YMIN=LineArrayApplication.Settings.LevelViewLowerLimit;
                    YMAX=LineArrayApplication.Settings.LevelViewUpperLimit;
                }

                // Areas of zero total width fall back to the project bounding box, so scale_X
                // keeps a nonzero divisor.
                if(XMIN==XMAX)
                {
                    XMIN=myProject.GetBoundingBox().Left;
                    XMAX=myProject.GetBoundingBox().Right;
                }

                // The grid's value rectangle uses X converted to the display unit and Y in dB; the
                // curve scaling below stays in unconverted lengths.
                SBGrid grid = new SBGrid(graphics, new Rectangle(margin, margin, size.Width - margin * 2, size.Height - margin * 2), new RectangleF(SBTools.ConvertLength(XMIN), YMIN, SBTools.ConvertLength(XMAX - XMIN), YMAX - YMIN));
                grid.WithGridLines = true;
                grid.UnitX=SBTools.GetUnitOfLength();
                grid.UnitY="dB";
                grid.MarginY=1.2f;
                grid.Paint();

                Rectangle clip = grid.Clip;
                // Converts the Y-axis rectangle from the flipped drawing coordinates back to
                // top-down control coordinates: y = height − y − h.
                clipYAxis = new Rectangle(grid.yAxisClip.X, size.Height - grid.yAxisClip.Y-grid.yAxisClip.Height, grid.yAxisClip.Width, grid.yAxisClip.Height);

                graphics.SetClip(clip);

                // Pixels per length unit and pixels per dB inside the grid's clip rectangle.
                float scale_X = clip.Width / (XMAX - XMIN);
                float scale_Y = clip.Height / (YMAX - YMIN);

                for (int i = 0; i < myProject.AudienceAreaCount; i++)
                {
                    AudienceArea aa = myProject.GetAudienceArea(i);

                    // The selected area's curve is drawn 2 pixels wide.
                    int LineWidth = (aa.IsSelected) ? 2 : 1;
                    float x1 = 0.0f, y1 = 0.0f, x2 = 0.0f, y2 = 0.0f;

                    // At least two samples are needed to form a segment.
                    if (myProject.AreaPressureCalculator.HasResult && color_matrix[i].Length > 1)
                    {
                        float[] data = color_matrix[i];
                        // -1 because borders set to same level as therefore the
                        // area not tested
                        for (int p = 1; p < data.Length; p++)
                        {
                            // Spreads the n samples evenly from P1.X to P2.X; for example, with n
                            // = 5, P1.X = 0 and P2.X = 8, the samples sit at 0, 2, 4, 6 and 8.
                            x1 = (aa.P1.X + ((aa.P2.X - aa.P1.X) * (p - 1) / (data.Length - 1)));
                            x1 = (x1 - XMIN) * scale_X + clip.X;

                            x2 = (aa.P1.X + ((aa.P2.X - aa.P1.X) * p / (data.Length - 1)));
                            x2 = (x2 - XMIN) * scale_X + clip.X;

                            // Levels map linearly from YMIN at the clip bottom, and the mirrored
                            // transform makes higher levels appear higher.
                            y1 = (data[p-1] - YMIN) * scale_Y + clip.Y;
                            y2 = (data[p] - YMIN) * scale_Y + clip.Y;

                            // A segment is skipped when its start or end level is NaN or infinite.
                            if (float.IsNaN(y1) || float.IsNegativeInfinity(y1) || float.IsPositiveInfinity(y1)
                                || float.IsNaN(y2) || float.IsNegativeInfinity(y2) || float.IsPositiveInfinity(y2))
                            {
                            }
                            else
                            {
                                graphics.DrawLine(new Pen(Color.Black, LineWidth), x1, y1, x2, y2);
                            }
                        }

                        // Draw start and end
                        x1 = ((aa.P1.X - XMIN) * scale_X + clip.X);
                        // The two ends get filled dots of radius s = 3 pixels, placed at the first
                        // and last level.
                        y1 = ((data[0] - YMIN) * scale_Y + clip.Y);
                        int s = 3;
                        graphics.FillEllipse(Brushes.Black, x1-s, y1-s, 2 * s, 2 * s);

                        x2 = ((aa.P2.X - XMIN) * scale_X + clip.X);
                        y2 = ((data[data.Length - 1] - YMIN) * scale_Y + clip.Y);
                        graphics.FillEllipse(Brushes.Black, x2-s, y2-s, 2 * s, 2 * s);
                    }
                }

	            // The bitmap is kept only if drawing finished. After an exception, the old one
	            // stays; once replaced, the old one is released.
	            graphics.Dispose();
	            // The cache is swapped only after a full draw, and the previous bitmap is disposed
	            // once it has been replaced.
	            Bitmap oldPaintBitmap = paintBitmap;
	            paintBitmap = bitmap;
	            if (oldPaintBitmap != null) oldPaintBitmap.Dispose();
            }
            catch(Exception ex) {SBTools.Log2File("[LocationLevelView.OnPaint] Exception: "+ex.Message);}

            // Runs after the catch as well, since the catch logs the exception and swallows it.
            updating = false;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

            // The bitmap is rebuilt on every paint, not only when the cache was cleared.
            UpdatePaintBitmap();

            try
            {
                // Before any successful build paintBitmap is null; the empty catch then leaves
                // only the white background.
                e.Graphics.DrawImage(paintBitmap, AutoScrollPosition.X, AutoScrollPosition.Y);
            }
            catch
            {

            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            // The hand cursor marks the Y axis as clickable; an empty rectangle means no axis has
            // been drawn yet.
            if (!clipYAxis.IsEmpty && clipYAxis.Contains(e.X, e.Y))
            {
                this.Cursor = Cursors.Hand;
            }
            else
            {
                this.Cursor = Cursors.Default;
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            // Only the left button triggers the Y-axis notification.
            if (e.Button == MouseButtons.Left)
            {
                if (!clipYAxis.IsEmpty && clipYAxis.Contains(e.X, e.Y))
                {
                    RaiseSBPropertyChangedEvent("LevelView.YAxisClicked");
                }
            }
        }

        private void RaiseSBPropertyChangedEvent(string property)
        {
            // A nonzero global SuspendEvents counter silences notifications.
            if(LineArrayApplication.SuspendEvents!=0) return;

            if (SBPropertyChangedEvent != null)
            {
                this.SBPropertyChangedEvent(property, this);
            }
        }

        #region Event Handling
        /// <summary>
        /// Handles both settings and project notifications; only these five property names cause a
        /// redraw, and any other name is ignored.
        /// </summary>
        public void OnScalingChangedEvent(string property, object sender)
        {
            if (property == "AudienceArea.added")
            {
                this.DoRefresh();
            }
            else if (property == "AudienceArea.delete")
            {
                this.DoRefresh();
            }
            else if (property == "AudienceArea.Selected")
            {
                this.DoRefresh();
            }
            else if (property == "LevelViewScalingChanged")
            {
                this.DoRefresh();
            }
            else if (property == "ReferenceLine1Changed")
            {
                this.DoRefresh();
            }
        }
        #endregion
    }
    #endregion
}
