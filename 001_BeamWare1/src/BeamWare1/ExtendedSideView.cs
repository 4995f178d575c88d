/*
 * Shows a side view with an optional colour-coded pressure mapping painted over it and a colour
 * legend at its right edge. Setting Project attaches the project's pressure calculator. The
 * calculator's events bring each finished bitmap to the UI thread through
 * OnPressureCalculatorEvent and createBitmap, and OnPaint then draws it with the side view's
 * transform. ShowMapping starts or stops the calculation through updatePressureCalculatorJob, and
 * resizes, side-view changes, frequency changes and scaling changes all lead back into that same
 * state. The calculator's RealArea and pixel size are compared with the side view's to decide
 * whether the current bitmap still fits.
 */
namespace BeamWare1
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using BwBase;
    using BwBase.BeamWare1;
    /// <summary>
    /// Summary description for ExtendedSideView.
    /// </summary>
    public class ExtendedSideView : System.Windows.Forms.Panel
    {
        private SideView mySideview;
        private ColorSpectrumLegend legend;
        /// <summary>
        /// Master switch for the mapping: the legend, the calculation job and OnPaint all follow
        /// it, and it starts off.
        /// </summary>
        private bool showMapping = false;
        private BW1Project myProject;

        #region This-Variable
        /// <summary>
        /// Taken from the current project's BitmapPressureCalculator in the Project setter, so it
        /// stays null until a project is set.
        /// </summary>
        public PressureCalculator myPressureCalculator;
        /// <summary>
        /// Latest mapping bitmap returned by the calculator; it is set to null when the mapping is
        /// switched off, and OnPaint then draws nothing over the view.
        /// </summary>
        public Bitmap aktBitmap;
        #endregion

        /// <summary>
        /// Konstruktor
        /// </summary>
        public ExtendedSideView()
        {
            try
            {
                this.BackColor = Color.Khaki;
                this.Name = "ExtendedSideView";

                // Double buffering, user paint and painting only in WM_PAINT keep the redraw of a
                // large mapping bitmap from flickering.
                this.SetStyle(ControlStyles.SupportsTransparentBackColor, true);
                this.SetStyle(ControlStyles.DoubleBuffer, true);
                this.SetStyle(ControlStyles.UserPaint, true);
                this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);

                mySideview = new SideView();
                mySideview.Dock = DockStyle.Fill;
                // Side-view changes are checked against the calculator's area so that a bitmap
                // computed for a different area gets switched off.
                mySideview.SideViewChangedEvent += new SideViewChangedDelegate(OnSideViewChanged);
                legend = new ColorSpectrumLegend(Katalog.MappingSpectrum);
                legend.Width = 50;
                legend.Dock = DockStyle.Right;
                // The legend starts hidden because showMapping starts false.
                legend.DrawLegend = showMapping;


                // WinForms lays out docked controls in reverse order of the collection, so the
                // legend added after this claims its 50 pixels on the right and the side view
                // fills the rest.
                this.Controls.Add(mySideview);
                this.Controls.Add(legend);

                // Global frequency and scaling changes reach this panel here; both handlers act
                // only while the mapping is shown.
                SBTools.FrequencyChangedEvent += new SelectedFrequenzChangedEventHandler(OnMappingFrequencyChanged);
                LineArrayApplication.Settings.ScalingChanged += new SBPropertyChangedEventHandler(OnScalingChanged);
            }
            catch
            {
            }
        }

        private void OnMappingFrequencyChanged()
        {
            // Without a visible mapping there is nothing to refresh; with one, the bitmap for the
            // newly selected frequency index is fetched again.
            if (showMapping)
            {
                this.OnPressureCalculatorEvent();
            }
        }

        /// <summary>
        /// Wird aufgerufen wenn sich der SideView-Bereich ändert.
        /// </summary>
        /// <param name="sender">Sideview.</param>
        private void OnSideViewChanged(ISideView sender)
        {
            if (myPressureCalculator != null && showMapping)
            {
                // A mismatch in real area, pixel width or pixel height means the bitmap no longer
                // lines up with the view, e.g. the draw area widening from 400 to 420 pixels; the
                // mapping is then switched off rather than shown misplaced.
                if (myPressureCalculator.RealArea != this.SideView.RealArea
                    || myPressureCalculator.PixelWidth != this.SideView.DrawAreaReal.Width
                    || myPressureCalculator.PixelHeight != this.SideView.DrawAreaReal.Height
                    )
                {
                    // Going through the property stops the calculator, clears the bitmap and hides
                    // the legend.
                    this.ShowMapping = false;
                }
            }
        }

        public void OnScalingChanged(string property, object sender)
        {
            // Only the mapping-scaling property matters here; the legend is refreshed before the
            // bitmap is fetched again.
            if (property == "MappingScalingChanged" && this.ShowMapping)
            {
                legend.Refresh();
                this.OnPressureCalculatorEvent();
            }
        }

        public SideView SideView
        {
            get { return mySideview; }
        }

        public ColorSpectrumLegend Legend
        {
            get { return legend; }
        }

        public bool ShowMapping
        {
            get { return showMapping; }
            set
            {
                showMapping = value;
                // LegendTop is reset to -1 on every toggle; createBitmap later sets it to the top
                // of the draw area.
                legend.LegendTop = -1;
                legend.DrawLegend = showMapping;
                // Passing true makes the calculation start over even when area and size still
                // match; with showMapping false the same call stops it instead.
                updatePressureCalculatorJob(true);
                this.Invalidate();
            }
        }

        /// <summary>
        /// Die Methode update den Helper-Thread, der die
        /// Bitmaps für das Sideview berechnet.
        /// </summary>
        /// <param name="forceRestart">Gibt an ob die Berechnung in jedem Fall von vorne anfangen soll.</param>
        public void updatePressureCalculatorJob(bool forceRestart)
        {
            if (myPressureCalculator != null)
            {
                if (showMapping == true)
                {
                    // With forceRestart false a restart happens only when the view's area or pixel
                    // size differs from the calculator's; e.g. 400 by 300 pixels on both sides
                    // with the same RealArea means the running work is kept.
                    if (forceRestart
                        || myPressureCalculator.RealArea != mySideview.RealArea
                        || myPressureCalculator.PixelWidth != mySideview.DrawAreaReal.Width
                        || myPressureCalculator.PixelHeight != mySideview.DrawAreaReal.Height
                        )
                    {
                        // The calculator is activated and then started with the side view's
                        // current pixel size and real area.
                        myPressureCalculator.IsActivated = true;
                        myPressureCalculator.StartMappingBitmapCalculation(mySideview.DrawAreaReal.Width, mySideview.DrawAreaReal.Height, mySideview.RealArea);
                    }
                }
                else
                {
                    // Switching off kills the job, drops the bitmap and resets
                    // BitmapResolutionLevel to 1.
                    myPressureCalculator.Kill();
                    this.aktBitmap = null;
                    myPressureCalculator.BitmapResolutionLevel = 1;
                }

            }
        }

        /// <summary>
        /// Auslagerlungsmethode
        /// </summary>
        private void RecreateMapping()
        {
        }

        /// <summary>
        /// Auslagerungsmethode
        /// </summary>
        /// <param name="sender">Der Sender.</param>
        public void OnAudioPropertiesChanged(object sender)
        {
            // Changed audio properties make the current bitmap outdated, so the mapping is
            // switched off, which also stops the calculator.
            ShowMapping = false;
            RecreateMapping();
        }

        /// <summary>
        /// Wird aufgerufen wenn das Panel in seiner Größe verändert wird.
        /// Ist prinzipiell eine Auslagerungsmethode.
        /// </summary>
        /// <param name="e">Die Argumente.</param>
        protected override void OnResize(System.EventArgs e)
        {
            base.OnResize(e);

            // Passing false keeps a running calculation unless the new size or area differs from
            // what the calculator holds.
            updatePressureCalculatorJob(false);
            this.Invalidate();
            RecreateMapping();
        }

        /// <summary>
        /// Der PressureCalculatorEvent. Wenn sich etwas ändert, wird folgende 
        /// Methode aufgerufen.
        /// </summary>
        public void OnPressureCalculatorEvent()
        {
            if (this.InvokeRequired)
            {
                // The calculator can raise its event from another thread; BeginInvoke queues
                // createBitmap on the UI thread without blocking the caller, while calls already
                // on the UI thread run it at once.
                this.BeginInvoke(new MethodInvoker(this.createBitmap));
            }
            else
            {
                createBitmap();
            }
        }

        /// <summary>
        /// Erzeugt das Bitmap
        /// </summary>
        public void createBitmap()
        {
            if (myPressureCalculator != null)
            {
                // The bitmap is fetched synchronously on the UI thread, so the wait cursor covers
                // that call.
                this.Cursor = Cursors.WaitCursor;
                // The frequency index and the mapping averaging index selected in SBTools decide
                // which bitmap the calculator returns.
                aktBitmap = myPressureCalculator.getPressureBitmap(SBTools.SelectedFrequencyIndex, SBTools.SelectedMappingAveragingIndex);
                // Aligns the legend's colour bar with the vertical extent of the side view's draw
                // area.
                legend.LegendTop = this.SideView.DrawAreaReal.Top;
                legend.LegendBottom = this.SideView.DrawAreaReal.Bottom;
                legend.Invalidate();
                this.Cursor = Cursors.Default;
            }
            else
            {
                this.aktBitmap = null;
            }
            // Invalidating in both branches makes OnPaint either draw the new bitmap or stop
            // drawing the old one.
            this.Invalidate();
        }

        /// <summary>
        /// Die Eigenschaft setzt oder erhält das aktuelle Projekt.
        /// </summary>
        public BW1Project Project
        {
            set
            {
                // Reassigning the same project does nothing, so handlers are never attached twice.
                if (myProject != value)
                {
                    if (myProject != null)
                    {
                        // Handlers come off the old project and its calculator before the field
                        // changes; removing with a new delegate works because delegates to the
                        // same method and target compare equal.
                        myProject.AudioPropertiesChangedEvent -=
                            new AudioPropertiesChangedEventHandler(this.OnAudioPropertiesChanged);
                        if (myPressureCalculator != null)
                        {
                            myPressureCalculator.PressureCalculatorEvent -= new PressureCalculatorDelegate(OnPressureCalculatorEvent);
                        }
                    }

                    myProject = value;

                    if (myProject != null)
                    {
                        myProject.AudioPropertiesChangedEvent +=
                            new AudioPropertiesChangedEventHandler(this.OnAudioPropertiesChanged);
                        this.myPressureCalculator = myProject.BitmapPressureCalculator;
                        myPressureCalculator.PressureCalculatorEvent += new PressureCalculatorDelegate(OnPressureCalculatorEvent);
                    }
                }
            }
            get
            {
                return myProject;
            }
        }

        /// <summary>
        /// Zeichnet das Mapping.
        /// </summary>
        /// <param name="e">Die Argumente.</param>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

            if (showMapping == true)
            {
                // With the mapping on but no bitmap yet, only the base painting happens.
                if (aktBitmap != null)
                {
                    e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
                    // The side view's transform maps real coordinates to pixels, so the bitmap is
                    // drawn into RealArea in real units and clipped to that same rectangle.
                    e.Graphics.Transform = mySideview.getTransform();
                    e.Graphics.Clip = new Region(myPressureCalculator.RealArea);
                    e.Graphics.DrawImage(aktBitmap, myPressureCalculator.RealArea);
                }
            }
            else
            {
                // With the mapping off, the background image is cleared and the Khaki set in the
                // constructor is replaced by white.
                this.BackgroundImage = null;
                this.BackColor = Color.White;
            }
        }
    }
}
