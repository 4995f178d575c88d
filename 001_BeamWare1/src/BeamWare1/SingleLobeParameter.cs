using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using BwBase.BeamWare1;

namespace BeamWare1
{
    /// <summary>
    /// One beam of a line array: its acoustic centre, size, direction (an angle, or a focal point it
    /// aims at), level, high-pass and the filter loaded for it.
    /// </summary>
    public class SingleLobeParameter
    {
        private LobeParameter parent;
        private int number;
        private int beamCenter;
        private int lobeSize = 20;
        private float beamAngle = 0;
        private PointF focalPoint = new PointF(10, 1.7f);
        private Color focalPointColor;
        private float relativeLevel = 0;
        private int highPassFrequencyIndex = -1;
        private bool isAngleControlled = true;

        public float[] FilterDelay;
        public float[,] FilterLevel;
        public float[,] FilterPhase;

        public event LobeParameterChangedEventHandler LobeParameterChangedEvent;

        public SingleLobeParameter(LobeParameter aParent, int aNumber)
        {
            parent = aParent;
            number = aNumber;
            beamCenter = parent.NumberOfCenters / 2;
            focalPointColor = BeamWare2.Objects.RHArray.DefaultFocalPointColor[(aNumber - 1) % BeamWare2.Objects.RHArray.DefaultFocalPointColor.Length];
        }

        public LineArray Array
        {
            get { return parent.Array; }
        }

        /// <summary>The beam's number, counted from 1.</summary>
        public int Number
        {
            get { return number; }
        }

        private void Changed()
        {
            if (LineArrayApplication.SuspendEvents != 0) return;
            if (LobeParameterChangedEvent != null) LobeParameterChangedEvent();
            parent.RaiseLobeParameterChangedEvent();
        }

        /// <summary>
        /// The acoustic centre, 0 .. NumberOfCenters-1. A centre the array type no longer has (its
        /// type just changed) has no position, so the stored focal point is kept as it is.
        /// </summary>
        public int BeamCenter
        {
            get { return beamCenter; }
            set
            {
                if (beamCenter != value)
                {
                    PointF fp = beamCenter < parent.NumberOfCenters ? FocalPoint : focalPoint;
                    beamCenter = value;
                    if (isAngleControlled) focalPoint = fp;
                    Changed();
                }
            }
        }

        public int[] getAllCenters()
        {
            int[] centers = new int[parent.NumberOfCenters];
            for (int i = 0; i < centers.Length; i++) centers[i] = i;
            return centers;
        }

        public int[] LobeSizes
        {
            get { return parent.LobeSizes; }
        }

        /// <summary>The opening angle in degrees; 0 is "Uni".</summary>
        public int LobeSize
        {
            get { return lobeSize; }
            set
            {
                if (lobeSize != value)
                {
                    lobeSize = value;
                    Changed();
                }
            }
        }

        /// <summary>Index of LobeSize in LobeSizes, -1 when it is none of them.</summary>
        public int LobeSizeIndex
        {
            get { return System.Array.IndexOf(LobeSizes, lobeSize); }
            set
            {
                if (value >= 0 && value < LobeSizes.Length) LobeSize = LobeSizes[value];
            }
        }

        public float RelativeLevel
        {
            get { return relativeLevel; }
            set
            {
                if (relativeLevel != value)
                {
                    relativeLevel = value;
                    Changed();
                }
            }
        }

        /// <summary>Index into SBTools.Frequency of the high-pass corner, -1 for none.</summary>
        public int HighPassFrequencyIndex
        {
            get { return highPassFrequencyIndex; }
            set
            {
                if (highPassFrequencyIndex != value)
                {
                    highPassFrequencyIndex = value;
                    Changed();
                }
            }
        }

        public Color FocalPointColor
        {
            get { return focalPointColor; }
            set
            {
                if (focalPointColor != value)
                {
                    focalPointColor = value;
                    Changed();
                }
            }
        }

        /// <summary>
        /// True while the beam is steered by BeamAngle, false while it aims at FocalPoint. Switching
        /// keeps the direction the beam has at that moment.
        /// </summary>
        public bool IsAngleControlled
        {
            get { return isAngleControlled; }
            set
            {
                if (isAngleControlled != value)
                {
                    if (value) beamAngle = BeamAngle; else focalPoint = FocalPoint;
                    isAngleControlled = value;
                    Changed();
                }
            }
        }

        /// <summary>
        /// Where the beam starts in the side view: X the horizontal distance from the array's pick
        /// point, Y the height (metres), like FocalPoint.
        /// </summary>
        public PointF CenterPosition
        {
            get
            {
                LineArray a = Array;
                Point3D p = a.GetSourcePosition(beamCenter * parent.NumberOfSources / parent.NumberOfCenters);
                if (parent.NumberOfSources > parent.NumberOfCenters)
                {
                    Point3D p2 = a.GetSourcePosition(beamCenter * 2 + 1);
                    p = new Point3D(0, 0.5 * (p.Y + p2.Y), 0.5 * (p.Z + p2.Z));
                }
                return new PointF((float)(p.Y - a.Position.Y), (float)p.Z);
            }
        }

        /// <summary>
        /// The steering angle in degrees against the front of the column, positive upwards. While
        /// the beam aims at the focal point, it is the angle towards that point.
        /// </summary>
        public float BeamAngle
        {
            get
            {
                if (isAngleControlled) return beamAngle;
                PointF c = CenterPosition;
                double elevation = Math.Atan2(focalPoint.Y - c.Y, focalPoint.X - c.X) * 180 / Math.PI;
                return (float)(elevation - Array.CradleAngle);
            }
            set
            {
                if (beamAngle != value || !isAngleControlled)
                {
                    PointF fp = FocalPoint;
                    beamAngle = value;
                    if (isAngleControlled) focalPoint = fp;
                    Changed();
                }
            }
        }

        /// <summary>
        /// The point the beam aims at (X from the pick point, Y the height). While the beam is
        /// steered by angle, it is the point on the beam at the stored focal point's distance.
        /// </summary>
        public PointF FocalPoint
        {
            get
            {
                if (!isAngleControlled) return focalPoint;
                PointF c = CenterPosition;
                double dist = Math.Sqrt((focalPoint.X - c.X) * (focalPoint.X - c.X) + (focalPoint.Y - c.Y) * (focalPoint.Y - c.Y));
                double elevation = (Array.CradleAngle + beamAngle) * Math.PI / 180;
                return new PointF((float)(c.X + dist * Math.Cos(elevation)), (float)(c.Y + dist * Math.Sin(elevation)));
            }
            set
            {
                if (focalPoint != value)
                {
                    focalPoint = value;
                    Changed();
                }
            }
        }

        /// <summary>
        /// Sets every value as stored in a scene, without converting between angle and focal point
        /// and without raising events.
        /// </summary>
        internal void Load(int center, int size, bool angleControlled, float degrees, PointF focal, float level, Color color, int highPass)
        {
            beamCenter = center;
            lobeSize = size;
            isAngleControlled = angleControlled;
            beamAngle = degrees;
            focalPoint = focal;
            relativeLevel = level;
            focalPointColor = color;
            highPassFrequencyIndex = highPass;
        }

        /// <summary>
        /// The filter file for a beam of the array type with DCC index dccIndex: the table of the
        /// type and beam size, with the centre after a '#' (see LobeParameter.loadFilterFromFile).
        /// </summary>
        public static string getFilterFileName(int dccIndex, int lobeSize, int centre)
        {
            return Path.Combine(Path.Combine(Application.StartupPath, "Filters"),
                DCCReader.DCCFilterStart[dccIndex] + "_" + lobeSize.ToString(CultureInfo.InvariantCulture) + ".flt")
                + "#" + centre.ToString(CultureInfo.InvariantCulture);
        }

        /// <summary>Loads FilterDelay, FilterLevel and FilterPhase for the current type, size and centre.</summary>
        public void loadFilter()
        {
            int sources = parent.NumberOfSources;
            FilterDelay = new float[sources];
            FilterLevel = new float[sources, 31];
            FilterPhase = new float[sources, 31];
            LobeParameter.loadFilterFromFile(getFilterFileName(parent.DCCIndex, lobeSize, beamCenter), ref FilterDelay, ref FilterLevel, ref FilterPhase);
        }
    }
}
