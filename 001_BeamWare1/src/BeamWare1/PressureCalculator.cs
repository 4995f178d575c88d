/*
 * Computes sound pressure levels of the project's line array in two modes, each on its own
 * background thread. In PressureBitmap mode, StartMappingBitmapCalculation samples a pixel grid
 * over a real-world rectangle on a lowest-priority thread, with the spacing set by the resolution
 * level. getPressureBitmap then turns the last finished grid into coloured blocks. In
 * AllAudienceAreaPegel mode, a BackgroundWorker samples each audience area at ear height, first
 * without and then with a computed pre-EQ, and getAudienceAreaPegel and GetEarheightLevels read
 * those tables. Both paths report through PressureCalculatorEvent, and IsActivated starts or stops
 * the one that applies.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using BwBase.Acoustics;
using System.Threading;
using System.ComponentModel;

namespace BeamWare1
{
    /// <summary>
    /// Raised when a calculation finishes with a result.
    /// </summary>
    public delegate void PressureCalculatorDelegate();
    /// <summary>
    /// level is the resolution level being calculated and proz its percentage; the mapping thread
    /// sends (-1, -1) when it ends, whether finished or stopped.
    /// </summary>
    public delegate void PressureCalculatorProgressDelegate(int level, int proz);

    public class PressureCalculator
    {
        /// <summary>
        /// Half-width r in pixels of the block each mapping sample stands for, indexed by
        /// resolution level; samples lie 2r+1 pixels apart, so level 0 samples every 27th pixel and
        /// level 3 every pixel.
        /// </summary>
        public static int[] intervall = new int[] { 13, 4, 1, 0 };

        private BW1Project myProject;
        private Thread _Thread;
        private RectangleF realArea;
        private PressureCalculatorDelegate pressureCalculatorHandlers;
        private PressureCalculatorProgressDelegate progressHandlers;
        /// <summary>
        /// Handlers are added and removed under a lock on this instance; the Raise methods invoke
        /// the delegate fields without taking that lock.
        /// </summary>
        public event PressureCalculatorDelegate PressureCalculatorEvent { add { lock (this) pressureCalculatorHandlers += value; } remove { lock (this) pressureCalculatorHandlers -= value; } }
        public event PressureCalculatorProgressDelegate PressureCalculatorProgressEvent { add { lock (this) progressHandlers += value; } remove { lock (this) progressHandlers -= value; } }

        /// <summary>
        /// One table per audience area, in project order, of [sample point, frequency] levels
        /// computed with the pre-EQ applied.
        /// </summary>
        private List<float[,]> levelOnEarheight;
        /// <summary>
        /// The same tables computed with the array's pre-EQ cleared.
        /// </summary>
        private List<float[,]> levelOnEarheightNoPreEQ;

        /// <summary>
        /// Levels as [x, y, frequency]; a run fills only the sample pixels of its grid, and all
        /// other entries stay zero.
        /// </summary>
        private float[, ,] mappingBitmapLevels;
        private PressureCalculatorMode calcMode = PressureCalculatorMode.AudienceAreaPegel ;

        private bool stopped = false;
        private Bitmap pressureBitmap;
        private BackgroundWorker backgroundWorkerAudienceAreas = null;
        /// <summary>
        /// Set when a new ear-height run is requested while the worker is busy; the completion
        /// handler then starts that run.
        /// </summary>
        private bool isWaitingForCancellation = false;
        private int bitmapwidth = -1;
        private int bitmapheight = -1;
        private int bitmapResolutionLevel = 0;
        private bool isActivated = false;
        private bool hasResult = false;
        /// <summary>
        /// Resolution level of the last finished mapping run, or -1 while none is usable;
        /// getPressureBitmap draws nothing at -1.
        /// </summary>
        private int lastResolutionLevel = -1;
        /// <summary>
        /// Band and averaging of the last drawing; if either changes, getPressureBitmap starts from
        /// a fresh bitmap.
        /// </summary>
        private int lastFrequencyIndex = -1;
        private int lastAveraging = -1;


        /// <summary>
        /// for mappingbitmap as PressureCalculatorMode.AudienceAreaPegel is default
        /// </summary>
        /// <param name="aProject"></param>
        public PressureCalculator(BW1Project aProject)
        {
            // Sets PressureBitmap mode and subscribes to no project events, so recalculation with
            // this constructor is driven by callers.
            this.myProject = aProject;
            lastResolutionLevel = -1;
            calcMode = PressureCalculatorMode.PressureBitmap ;
        }

        public PressureCalculator(BW1Project aProject, PressureCalculatorMode aMode)
        {
            this.myProject = aProject;
            lastResolutionLevel = -1;
            calcMode = aMode;
            // From here on, project changes restart the ear-height calculation through
            // OnAudioPropertiesChanged and OnAudienceAreaChanged.
            myProject.AudioPropertiesChangedEvent += new AudioPropertiesChangedEventHandler(OnAudioPropertiesChanged);
            myProject.SBPropertyChangedEvent += new SBPropertyChangedEventHandler(OnAudienceAreaChanged);
            levelOnEarheight = null;
        }


        #region worker thread to calculate the background, when audience area additions and deletions occur
        private BackgroundWorker BackgroundWorkerAudienceAreas
        {
            get
            {
                // Created on first use, with cancellation enabled so StartEarheightCalculations
                // can abort a running pass.
                if (backgroundWorkerAudienceAreas == null)
                {
                    backgroundWorkerAudienceAreas = new BackgroundWorker();
                    backgroundWorkerAudienceAreas.DoWork += new DoWorkEventHandler(backgroundWorkerAudienceAreas_DoWork);
                    backgroundWorkerAudienceAreas.RunWorkerCompleted += new RunWorkerCompletedEventHandler(backgroundWorkerAudienceAreas_RunWorkerCompleted);
                    backgroundWorkerAudienceAreas.WorkerSupportsCancellation = true;
                    backgroundWorkerAudienceAreas.WorkerReportsProgress = false;
                }
                return backgroundWorkerAudienceAreas;
            }
        }

        private void backgroundWorkerAudienceAreas_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // A cancelled, failed or result-less run empties the stored tables and clears
            // hasResult, so readers get null or empty arrays and never stale levels.
            if (!e.Cancelled && e.Error == null && e.Result != null)
            {
                try
                {
                    AudienceAreaLevelsResults results = (AudienceAreaLevelsResults)e.Result;
                    levelOnEarheight = results.LevelsWithPreEQ;
                    levelOnEarheightNoPreEQ = results.LevelsWithoutPreEQ;
                    hasResult = true;
                    RaisePressureCalculatorEvent();
                }
                catch { }
            }
            else
            {
                hasResult = false;
                if (levelOnEarheight != null)
                {
                    levelOnEarheight.Clear();
                }
                if (levelOnEarheightNoPreEQ != null)
                {
                    levelOnEarheightNoPreEQ.Clear();
                }
            }

            // A request that arrived while this run was being cancelled is started now that the
            // worker is free.
            if (isWaitingForCancellation)
            {
                isWaitingForCancellation = false;
                StartEarheightCalculations();
            }
        }



        /// <summary>
        /// Copies each lobe's size, centre, angle mode, angle, relative level and focal point into
        /// a lobe list. It passes that list, the catalog index of the array's fixing-object type
        /// and the given pre-EQ to getMaxFIRScaling. Callers pass the result to AddBoxWithFilter.
        /// </summary>
        static internal double getNormingScaleForMaxFIR(LineArray array, float[] preeq)
        {
            List<BeamWare2.Communication.RHColumnDataLobe> lobes = new List<BeamWare2.Communication.RHColumnDataLobe>();
            for (int li = 0; li < array.LobeParameter.LobeCount; li++)
            {
                BeamWare2.Communication.RHColumnDataLobe l = new BeamWare2.Communication.RHColumnDataLobe();
                l.LobeSize = array.LobeParameter.Lobes[li].LobeSize;
                l.BeamCenter = array.LobeParameter.Lobes[li].BeamCenter;
                l.IsAngleControlled = array.LobeParameter.Lobes[li].IsAngleControlled;
                l.Degrees = array.LobeParameter.Lobes[li].BeamAngle;
                l.RelativeLevel = array.LobeParameter.Lobes[li].RelativeLevel;

                l.FocalPointX = array.LobeParameter.Lobes[li].FocalPoint.X;
                l.FocalPointY = array.LobeParameter.Lobes[li].FocalPoint.Y;
                l.FocalPointColor = array.LobeParameter.Lobes[li].FocalPointColor;

                lobes.Add(l);
            }
            double normingScale = BeamWare2.Communication.RHCommunicationBase.getMaxFIRScaling(lobes, Katalog.GetIndexOf(array.FixingObject.FixingObjectType), preeq);
            return normingScale;
        }

        /// <summary>
        /// Uses the pre-EQ currently stored on the array, which the callers set to null or to a
        /// computed curve beforehand.
        /// </summary>
        static internal double getNormingScaleForMaxFIR(LineArray array)
        {
            return getNormingScaleForMaxFIR(array, array.PreEQ);
        }

        /// <summary>
        /// Averages each frequency over every sample point of the given tables, then builds a
        /// 31-band correction that brings each band down to the quietest one. Example: averages of
        /// 90 and 85 dB give emin 85 and corrections of -5 and 0, so no correction is positive.
        /// Returns false with empty arrays on any exception.
        /// </summary>
        public bool GetPreEQ(List<float[,]> arealevels, out float[] average, out float[] preeq)
        {
            try
            {
                average = new float[Box.nFrequencies];
                preeq = new float[31];

                int allLevelCount = 0;
                for (int ai = 0; ai < arealevels.Count; ai++)
                {
                    float[,] al = arealevels[ai];
                    int count = al.GetLength(0);
                    allLevelCount += count;
                    for (int fi = 0; fi < Box.nFrequencies; fi++)
                    {
                        for (int ei = 0; ei < count; ei++)
                        {
                            average[fi] += al[ei, fi];
                        }
                    }
                }

                // With no sample points allLevelCount is 0, so the division yields NaN, and the
                // NaN check below turns that into a false return.
                for (int fi = 0; fi < Box.nFrequencies; fi++)
                {
                    average[fi] /= allLevelCount;
                }

                // Bands above 25 get an extra 2 dB per band (band 30 gets 10), so the top bands
                // are cut further than the flat target.
                float[] rippleTable = new float[preeq.Length];
                for (int fi = 0; fi < preeq.Length; fi++)
                {
                    rippleTable[fi] = 0;
                    if (fi > 25)
                    {
                        rippleTable[fi] = 2 * (fi - 25);
                    }
                }

                float emin = float.MaxValue;
                for (int fi = 0; fi < preeq.Length; fi++)
                {
                    emin = Math.Min(emin, getExtrapolatedAverage(average, fi) + rippleTable[fi]);
                }

                for (int fi = 0; fi < preeq.Length; fi++)
                {
                    preeq[fi] = emin - getExtrapolatedAverage(average, fi) - (rippleTable[fi]);
                    if (float.IsNaN(preeq[fi])) throw new Exception();
                }
                return true;
            }
            catch
            {
                average = new float[0];
                preeq = new float[0];
                return false;
            }
        }

        /// <summary>
        /// Maps a pre-EQ band onto the averages. Bands below Box.firstFrequency reuse the first
        /// average, and bands 28 and above reuse averages[20]. The rest are shifted down by
        /// Box.firstFrequency.
        /// </summary>
        private float getExtrapolatedAverage(float[] averages, int index)
        {
            if (index < Box.firstFrequency)
            {
                return averages[0];
            }
            else if (index >= 28)
            {
                return averages[20];
            }
            return averages[index - Box.firstFrequency];
        }

        /// <summary>
        /// Samples each audience area along the line from P1 to P2, raised by the ear height, at
        /// 2^p + 1 evenly spaced points. The step is length/400 but at least 0.05, and p is the
        /// smallest exponent with 2^p steps covering the length. Examples: a 10 m area gives 200
        /// steps, p 8 and 257 points, and a 40 m area gives 513. Returns null as soon as
        /// cancellation is pending.
        /// </summary>
        List<float[,]> getResultLevelsOnEarHeight(BackgroundWorker myWorker, Box theBox, BW1Project theProject, cArray2D array2D)
        {
            float step = 0.1f;
            List<float[,]> resultLevelsOnEarheight = new List<float[,]>();
            for (int ai = 0; ai < theProject.AudienceAreaCount; ai++)
            {
                if (myWorker != null && myWorker.CancellationPending)
                {
                    return null;
                }
                AudienceArea area = theProject.GetAudienceArea(ai);
                step = (float)Math.Max(0.05, area.Length / 400.0);
                int p = (int)Math.Ceiling(Math.Log(area.Length / step) / Math.Log(2));
                int n = (int)Math.Pow(2, p) + 1;
                float[,] leveltable = new float[n, Box.nFrequencies];
                for (int ei = 0; ei < n; ei++)
                {
                    if (myWorker != null && myWorker.CancellationPending)
                    {
                        return null;
                    }
                    // ei/(n-1) runs from 0 to 1, so the first and last points lie exactly on P1
                    // and P2.
                    float x = area.P1.X + (area.P2.X - area.P1.X) * ei / (n - 1);
                    float y = area.P1.Y + (area.P2.Y - area.P1.Y) * ei / (n - 1) + area.EarHeight;
                    float[] pegel = array2D.CalcPressureAt(x, y);
                    for (int fi = 0; fi < Box.nFrequencies; fi++)
                    {
                        leveltable[ei, fi] = pegel[fi];
                    }
                }
                resultLevelsOnEarheight.Add(leveltable);
            }
            return resultLevelsOnEarheight;
        }

        /// <summary>
        /// Carries both table lists from DoWork to RunWorkerCompleted through e.Result.
        /// </summary>
        class AudienceAreaLevelsResults
        {
            public List<float[,]> LevelsWithPreEQ;
            public List<float[,]> LevelsWithoutPreEQ;

            internal AudienceAreaLevelsResults(List<float[,]> levelsWithPreEQ, List<float[,]> levelsWithoutPreEQ)
            {
                LevelsWithoutPreEQ = levelsWithoutPreEQ;
                LevelsWithPreEQ = levelsWithPreEQ;
            }
        }
        /// <summary>
        /// Runs on the worker thread. It computes the ear-height tables without pre-EQ and derives
        /// a pre-EQ from the selected areas. It then recomputes with that pre-EQ and returns both
        /// lists. Cancellation during either pass sets e.Cancel, so the completion handler discards
        /// everything.
        /// </summary>
        void backgroundWorkerAudienceAreas_DoWork(object sender, DoWorkEventArgs e)
        {
            e.Result = false;
            
            BackgroundWorker myWorker = (sender != null) ? (sender as BackgroundWorker) : null ;

            BW1Project theProject = (BW1Project)e.Argument;
            // Nothing is computed when auto-update is off, and e.Result is left as false.
            if (!theProject.AutoUpdate) return;


            /* re-calculate without preEQ */
            List<float[,]> leveltablesOnEarheightNoPreEQ;
            List<float[,]> leveltablesOnEarheight = null;

            // Clearing the pre-EQ first makes the norming scale and the box filters of this pass
            // flat.
            theProject.Array.PreEQ = null;
            cArray2D array2D = new cArray2D(theProject.Temperature, theProject.AirPressure, theProject.Humidity);
            Box theBox = theProject.Array.GetBox();
            double normingScale = getNormingScaleForMaxFIR(theProject.Array);
            System.Console.WriteLine("normingScale no preeq=" + normingScale);

            theBox.AddBoxWithFilter(theProject.Array, array2D, normingScale);

            leveltablesOnEarheightNoPreEQ = getResultLevelsOnEarHeight(myWorker, theBox, theProject, array2D);

            if (leveltablesOnEarheightNoPreEQ == null)
            {
                e.Cancel = true;
                return;
            }

            // An empty PreEQAreas list means every area takes part in the pre-EQ.
            List<int> preeqAreaIndexes = new List<int>(theProject.Array.PreEQAreas);
            if (preeqAreaIndexes.Count == 0)
            {
                for (int ai = 0; ai < theProject.AudienceAreaCount; ai++)
                {
                    preeqAreaIndexes.Add(ai);
                }
            }

            // The count stays zero only when the project has no audience areas; the with-pre-EQ
            // list is then left null.
            if (preeqAreaIndexes.Count > 0)
            {
                List<float[,]> preeqareaTables = new List<float[,]>();
                for (int ai = 0; ai < theProject.AudienceAreaCount; ai++)
                {
                    if (preeqAreaIndexes.Contains(ai))
                    {
                        preeqareaTables.Add(leveltablesOnEarheightNoPreEQ[ai]);
                    }
                }
                float[] averagelevels;
                float[] preeq;
                GetPreEQ(preeqareaTables, out averagelevels, out preeq);
                theProject.Array.PreEQ = preeq;

                /* calculate with preEQ */
                array2D = new cArray2D(theProject.Temperature, theProject.AirPressure, theProject.Humidity);
                theBox = theProject.Array.GetBox();
                normingScale = getNormingScaleForMaxFIR(theProject.Array);
                System.Console.WriteLine("normingScale with preeq=" + normingScale);
                theBox.AddBoxWithFilter(theProject.Array, array2D, normingScale);

                leveltablesOnEarheight = getResultLevelsOnEarHeight(myWorker, theBox, theProject, array2D);
                // The computed pre-EQ stays on the array only if the array is set to use it; the
                // with-pre-EQ tables are returned either way.
                if (!theProject.Array.WithPreEQ)
                {
                    theProject.Array.PreEQ = null;
                }

                if (leveltablesOnEarheight == null)
                {
                    e.Cancel = true;
                    return;
                }
            }

            e.Result = new AudienceAreaLevelsResults(leveltablesOnEarheight, leveltablesOnEarheightNoPreEQ);
        }


        /// <summary>
        /// get the audio calculation results
        /// </summary>
        /// <returns></returns>
        public List<float[,]> GetEarheightLevels(List<AudienceArea> areas, bool withPreEQ)
        {
            // Returns the stored tables of the given areas in project order, not in the order of
            // areas, or null while no result is stored.
            if (!HasResult)
            {
                return null;
            }
            List<float[,]> levels = new List<float[,]>();

            for (int i = 0; i < myProject.AudienceAreaCount ; i++)
            {
                if (areas.Contains(myProject.GetAudienceArea(i)))
                {
                    if (withPreEQ)
                    {
                        levels.Add(levelOnEarheight[i]);
                    }
                    else
                    {
                        levels.Add(levelOnEarheightNoPreEQ[i]);
                    }
                }
            }
            return levels;
        }


        #endregion

        /// <summary>
        /// Index into intervall that calculateMappingBitmaps reads while it runs; the mapping
        /// dialog sets 1 to 3.
        /// </summary>
        public int BitmapResolutionLevel
        {
            get { return bitmapResolutionLevel; }
            set { bitmapResolutionLevel = value; }
        }

        public void OnAudienceAreaChanged(string property, object sender)
        {
            if (myProject.AutoUpdate)
            {
                // Recalculates only in AllAudienceAreaPegel mode; changes to an area's identifier,
                // deletion or selection do not start a recalculation.
                if (calcMode == PressureCalculatorMode.AllAudienceAreaPegel)
                {
                        if (property != "AudienceArea.Identifier" && property != "AudienceArea.delete" && property != "AudienceArea.Selected")
                        {
                        StartEarheightCalculations();
                    }
                }
            }
        }

        public void OnAudioPropertiesChanged(object sender)
        {
            // The pre-EQ is dropped on every audio change, even when no recalculation follows.
            myProject.Array.PreEQ = null;
            if (myProject.AutoUpdate)
            {
                // remove existing preeqs to get the same result like resumix2
                if (!myProject.Array.AutoUpdateDisabled)
                {
                    if (calcMode == PressureCalculatorMode.AllAudienceAreaPegel)
                    {
                        StartEarheightCalculations();
                    }
                }
            }
        }

        public void RaisePressureCalculatorEvent()
        {
            // While LineArrayApplication.SuspendEvents is non-zero, events are dropped, not
            // queued.
            if (LineArrayApplication.SuspendEvents != 0) return;
            if (pressureCalculatorHandlers != null)
            {
                pressureCalculatorHandlers();
            }
        }

        public void RaisePressureCalculatorProgressEvent(int level, int proz)
        {
            if (LineArrayApplication.SuspendEvents != 0) return;
            if (progressHandlers != null)
            {
                progressHandlers(level, proz);
            }
        }

        public void StartMappingBitmapCalculation(int width, int height, RectangleF aRealArea)
        {
            if (LineArrayApplication.DisableCalculations) return;
            if (!myProject.AutoUpdate) return;
            lock (this)
            {
                // kill current calculation
                if (_Thread != null && _Thread.IsAlive)
                {
                    Kill();
                }
                if (!IsActivated) return;
                if (width < 0 || height < 0) return;
                // Marks the previous result unusable until the new thread finishes, because the
                // level array is replaced next.
                lastResolutionLevel = -1;
                mappingBitmapLevels = new float[width, height, Box.nFrequencies];
                realArea = aRealArea;
                bitmapwidth = width;
                bitmapheight = height;
                ThreadStart newthread = new ThreadStart(calculateMappingBitmaps);
                _Thread = new Thread(newthread);
                // Lowest priority keeps other threads responsive, and a background thread does not
                // keep the process alive.
                _Thread.Priority = ThreadPriority.Lowest;
                _Thread.IsBackground = true;
                stopped = false;
                _Thread.Start();
            }
        }

        public void StartEarheightCalculations()
        {
            // A request made while a cancellation is pending is dropped; the completion handler
            // starts one run for it.
            if (LineArrayApplication.DisableCalculations || isWaitingForCancellation || !myProject.AutoUpdate)
            {
                return;
            }
            try
            {
                // The loop body runs at most once: a busy worker is asked to cancel, and
                // RunWorkerCompleted does the restart.
                while (BackgroundWorkerAudienceAreas.IsBusy)
                {
                    isWaitingForCancellation = true;
                    if (!BackgroundWorkerAudienceAreas.CancellationPending)
                    {
                        BackgroundWorkerAudienceAreas.CancelAsync();
                    }
                    return;
                }

                BackgroundWorkerAudienceAreas.RunWorkerAsync(myProject);
            }
            catch { }
        }

        #region get the audio calculation results

        /// <summary>
        /// Draws the last finished resolution level; each sample is power-summed over the chosen
        /// frequency band and filled as a w-by-w block centred on its pixel.
        /// </summary>
        public Bitmap getPressureBitmap(int FrequencyIndex, int Averaging)
        {
            // Calculation is not finished
            if (bitmapwidth <= 0 || bitmapheight <= 0) return null;

            // check bitmapsize
            if (pressureBitmap == null
                || pressureBitmap.Width != bitmapwidth
                || pressureBitmap.Height != bitmapheight
                || FrequencyIndex != lastFrequencyIndex
                || Averaging != lastAveraging)
            {
                // A new bitmap is created when the size, band or averaging has changed; otherwise
                // blocks are drawn over the previous image.
                pressureBitmap = new Bitmap(bitmapwidth, bitmapheight);
            }

            // The colour scale limits come from the settings on every call.
            Katalog.MappingSpectrum.MinValue = LineArrayApplication.Settings.MappingLowerLimit;
            Katalog.MappingSpectrum.MaxValue = LineArrayApplication.Settings.MappingUpperLimit;
            Color col;

            // calculate the scaling factor
            double scalingX = realArea.Width / bitmapwidth;
            double scalingY = realArea.Height / bitmapheight;

            Graphics g = Graphics.FromImage(pressureBitmap);
            try
            {
                if (lastResolutionLevel >= 0)
                {
                    // Uses the grid of the last finished level, so a level requested since then
                    // does not change how the stored samples are placed.
                    int r = intervall[lastResolutionLevel];
                    int w = 2 * r + 1;
                    int blockWidth = w;
                    int blockHeight = w;

                    for (int x = r; x < bitmapwidth; x += w)
                    {
                        float realX = (float)(realArea.X + (x + 0.5f) * scalingX);

                        // The last block in a row is widened to the bitmap's edge. Example: width
                        // 100 and r 4 give samples at 4, 13, ..., 94. At 94 the block starts at 90
                        // and is 100 - 94 + 4 = 10 pixels wide, covering columns 90 to 99.
                        if (x + w >= bitmapwidth && x + r < bitmapwidth)
                        {
                            blockWidth = bitmapwidth - x + r;
                        }
                        else blockWidth = w;
                        for (int y = r; y < bitmapheight; y += w)
                        {

                            if (y + w > bitmapheight && y + r < bitmapheight)
                            {
                                blockHeight = bitmapheight - y + r;
                            }
                            else blockHeight = w;

                            float realY = (float)(realArea.Y + (y + 0.5f) * scalingY);
                            double sum = 0;

                            // If the averaging index is below MappingAveraging.Length, the bands
                            // within MappingAveragingCount on each side of the band are summed.
                            // Otherwise the sum runs upward from SBTools.SelectedFrequencyIndex
                            // over (index - Length + 1) further bands. Bands outside the range are
                            // skipped.
                            if (SBTools.SelectedMappingAveragingIndex < SBTools.MappingAveraging.Length)
                            {
                                for (int i = -SBTools.MappingAveragingCount[Averaging]; i <= SBTools.MappingAveragingCount[Averaging]; i++)
                                {
                                    int fi = FrequencyIndex + i;
                                    if (fi >= 0 && fi < Box.nFrequencies)
                                    {
                                        double pa = Acoustics.GetWeighted(mappingBitmapLevels[x, y, fi], fi, SBTools.AWeighted);
                                        // Levels are added as powers and converted back: two bands
                                        // of 90 dB give 10·log10(2·10^9), about 93 dB.
                                        sum += Math.Pow(10, pa / 10.0);
                                    }
                                }
                            }
                            else
                            {
                                for (int i = SBTools.SelectedFrequencyIndex; i <= SBTools.SelectedFrequencyIndex + SBTools.SelectedMappingAveragingIndex - SBTools.MappingAveraging.Length + 1; i++)
                                {
                                    int fi = Math.Max(i, 0);
                                    if (fi >= 0 && fi < Box.nFrequencies)
                                    {
                                        double pa = Acoustics.GetWeighted(mappingBitmapLevels[x, y, fi], fi, SBTools.AWeighted);
                                        sum += Math.Pow(10, pa / 10.0);
                                    }
                                }
                            }

                            sum = 10 * Math.Log10(sum);
                            col = Katalog.MappingSpectrum.GetColor((float)sum);
                            // When r is 0, each sample covers one pixel, so SetPixel is used
                            // instead of a brush.
                            if (r == 0)
                            {
                                pressureBitmap.SetPixel(x, y, col);
                            }
                            else
                            {
                                g.FillRectangle(new SolidBrush(col), x - r, y - r, blockWidth, blockHeight);
                            }
                        }
                    }
                    // Recorded only after a finished level has been drawn.
                    lastFrequencyIndex = FrequencyIndex;
                    lastAveraging = Averaging;
                }
                g.Dispose();
            }
            catch (Exception ex)
            {
                SBTools.Log2File("[PressureCalculator.getPressureBitmap] " + ex.Message + Environment.NewLine + "StackTrace=" + ex.StackTrace + Environment.NewLine + "In CATCH bei PressureCalculator!?");
            }

            return pressureBitmap;
        }

        /// <summary>
        /// Runs on the mapping thread. It builds the acoustic model from the project's climate
        /// values and array, then evaluates the pressure at the centre of each sample pixel and
        /// stores every frequency.
        /// </summary>
        public void calculateMappingBitmaps()
        {
            if (LineArrayApplication.DisableCalculations) return;
            if (!myProject.AutoUpdate) return;

            stopped = false;
            // Initialisiere mit Pressure und einem leeren Speicherblock
            cArray2D array2D = new cArray2D(myProject.Temperature, myProject.AirPressure, myProject.Humidity);
            Box theBox = myProject.Array.GetBox();
            double normingScale = getNormingScaleForMaxFIR(myProject.Array);
            theBox.AddBoxWithFilter(myProject.Array, array2D, normingScale);

            double scalingX = realArea.Width / bitmapwidth;
            double scalingY = realArea.Height / bitmapheight;

            int r = intervall[BitmapResolutionLevel];
            int w = 2 * r + 1;

            for (int x = r; x < bitmapwidth; x += w)
            {
                // Percentage by column: with width 200, the report at x 100 is 50.
                RaisePressureCalculatorProgressEvent(BitmapResolutionLevel, 100 * x / bitmapwidth);
                float realX = (float)(realArea.X + (x + 0.5f) * scalingX);
                // stopped is set by Kill, and the sweep ends at the next point it checks.
                if (stopped) break;
                for (int y = r; y < bitmapheight; y += w)
                {
                    if (stopped) break;
                    float realY = (float)(realArea.Y + (y + 0.5f) * scalingY);

                    float[] leveldata = array2D.CalcPressureAt(realX, realY);
                    for (int fi = 0; fi < Box.nFrequencies; fi++)
                    {
                        mappingBitmapLevels[x, y, fi] = leveldata[fi];
                    }
                }
            }

            if (!stopped)
            {
                // The level is published before the event, so handlers can draw the new grid at
                // once.
                lastResolutionLevel = BitmapResolutionLevel;
                RaisePressureCalculatorEvent();
            }
            else
            {
                lastResolutionLevel = -1;
            }
            // remove progressbar
            RaisePressureCalculatorProgressEvent(-1, -1);
        }



        #endregion



        #region common bitmap and circle calculation


        public void Kill()
        {
            // Sets stopped so the mapping loops exit, waits up to 1000 ms for the thread, then
            // resets the flag for the next run; with no running thread it does nothing.
            if (_Thread == null || !_Thread.IsAlive)
            {
            }
            else
            {
                stopped = true;
                try
                {
                    // wait 1 sek
                    if (_Thread != null)
                    {
                        _Thread.Join(1000);
                    }
                }
                catch
                {
                }
                stopped = false;
            }
        }

        #endregion

        #region properties


        public RectangleF RealArea
        {
            get
            {
                return realArea;
            }
        }

        public int PixelWidth
        {
            get
            {
                return bitmapwidth;
            }
        }

        public int PixelHeight
        {
            get
            {
                return bitmapheight;
            }
        }

        public bool IsActivated
        {
            get { return isActivated; }
            // Acts only on a change. Activating starts the current mode's calculation with the
            // stored size and area. Deactivating stops the mapping thread and clears hasResult, so
            // the getters return empty results.
            set
            {
                if (isActivated != value)
                {
                    isActivated = value;
                    if (isActivated)
                    {
                        if (calcMode == PressureCalculatorMode.PressureBitmap)
                        {
                            StartMappingBitmapCalculation(bitmapwidth, bitmapheight, realArea);
                        }
                        else if (calcMode == PressureCalculatorMode.AllAudienceAreaPegel)
                        {
                            StartEarheightCalculations();
                        }
                    }
                    else
                    {
                        Kill();
                        hasResult = false;
                    }
                }
            }
        }

        public bool HasResult
        {
            get
            {
                return hasResult;
            }
        }

        #endregion

        public float[] getLevelForAudienceArea(AudienceArea anAudienceArea, bool withPreEQ, int FrequencyIndex, int Averaging, bool aweighted)
        {
            // Finds the area's project index by Equals; an unknown area yields an empty array.
            for (int i = 0; i < myProject.AudienceAreaCount; i++)
            {
                if (myProject.GetAudienceArea(i).Equals(anAudienceArea))
                {
                    return getAudienceAreaPegel(i, withPreEQ, FrequencyIndex, Averaging, aweighted);
                }
            }
            return new float[0];
        }

        /// <summary>
        /// Power-sums the chosen bands at each sample point of one area and returns one level per
        /// point.
        /// </summary>
        public float[] getAudienceAreaPegel(int AudienceAreaIndex, bool withPreEQ, int FrequencyIndex, int Averaging, bool aweighted)
        {
            try
            {
                if (!hasResult)
                {
                    return new float[0];
                }
                float[,] levelOnEarheightToCalc = (withPreEQ) ? levelOnEarheight[AudienceAreaIndex] : levelOnEarheightNoPreEQ[AudienceAreaIndex];
                float[] resultLevels = new float[levelOnEarheightToCalc.GetLength(0)];

                int fi1 = 0;
                int fi2 = 20;

                // Example: band 5 with an averaging count of 1 sums bands 4 to 6, with bands
                // clamped to 0..20. Higher averaging indexes sum from the band upward over
                // (Averaging - MappingAveraging.Length + 1) further bands.
                if (Averaging < SBTools.MappingAveraging.Length)
                {
                    fi1 = Math.Max(0, (FrequencyIndex - SBTools.MappingAveragingCount[Averaging]));
                    fi2 = Math.Min(20, (FrequencyIndex + SBTools.MappingAveragingCount[Averaging]));
                }
                else
                {
                    fi1 = Math.Max(0, FrequencyIndex);
                    fi2 = Math.Min(20, (FrequencyIndex + Averaging - SBTools.MappingAveraging.Length + 1));
                }
                for (int i = 0; i < resultLevels.Length; i++)
                {
                    double sum = 0.0;
                    for (int f = fi1; f <= fi2; f++)
                    {
                        double pe = Acoustics.GetWeighted(levelOnEarheightToCalc[i, f], f, aweighted);
                        sum += Math.Pow(10, pe / 10.0);
                    }
                    sum = 10 * Math.Log10(sum);
                    resultLevels[i] = (float)sum;
                }
                // hasResult can be cleared on another thread while the loop runs, by a
                // deactivation or a failed run, and an empty array is returned then.
                if (!hasResult)
                {
                    // result aborted during calculation, cancel!
                    return new float[0];
                }
                return resultLevels;
            }
            catch
            {
                // Index errors, such as an area index beyond the stored tables, end in an empty
                // array.
                return new float[0];
            }
        }


    }
}
