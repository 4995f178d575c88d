/*
 * Holds application-wide static settings and helpers: the length and temperature unit mode, the
 * selected frequency band and averaging mode, A-weighting, the max SPL type, and the events raised
 * when these change. Frequency settings can be read in third-octave or octave mode, and octave
 * mode snaps the index to the octave slot in FrequencySimple. Frequency and property events are
 * skipped while LineArrayApplication.SuspendEvents is nonzero, but the unit event is not. The file
 * also provides unit conversions, rectangle and matrix helpers, array min/max, and timestamped
 * appends to a log file next to the executable.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.IO;
using System.Threading;

namespace BeamWare1
{
    #region class SBTools
    public class SBTools
    {
        public const float m2ft = 3.28084F; // 1ft = 30.48 cm
        /// <summary>
        /// Path built from the startup folder, a directory separator and a fixed file name.
        /// </summary>
        public static string Logfile = Application.StartupPath + System.IO.Path.DirectorySeparatorChar + "GarnoVex.log";

        private static bool metricUnits = true;

        public static event UnitChangedEventHandler UnitChangedEvent;

        public static event SelectedFrequenzChangedEventHandler FrequencyChangedEvent;
        public static event SBPropertyChangedEventHandler SBPropertyChangedEvent;

        /// <summary>
        /// Replaces both '.' and ',' with the current culture's decimal separator; with ',' as
        /// separator "1.5" becomes "1,5". Any exception is swallowed, and the text is returned as
        /// far as it was converted.
        /// </summary>
        public static string correctDecimalSeparator(string aText)
        {
            try
            {
                string sep = Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator;
                if (!sep.Equals("."))
                {
                    aText = aText.Replace(".", sep);
                }

                if (!sep.Equals(","))
                {
                    aText = aText.Replace(",", sep);
                }
            }
            catch
            {
            }
            return aText;
        }

        /// <summary>
        /// Same 21 slots as Frequency, with nonzero entries only at indices 1, 4, 7, ... 19, the
        /// octave centres; zeros mark the third-octave bands hidden in octave mode.
        /// </summary>
        public static int[] FrequencySimple = { 0, 125, 0, 0, 250, 0, 0, 500, 0, 0, 1000, 0, 0, 2000, 0, 0, 4000, 0, 0, 8000, 0 };
        public static int[] Frequency = { 100, 125, 160, 200, 250, 315, 400, 500, 630, 800, 1000, 1250, 1600, 2000, 2500, 3150, 4000, 5000, 6300, 8000, 10000 };
        public static string[] MappingAveraging = { "1_3_Octave", "1_Octave", "3_Octave", "Broadband" };
        public static string[] MappingAveragingStr = { "1/3 Octave", "1 Octave", "3 Octaves", "Broadband" };
        public static int[] MappingAveragingCount = new int[] { 0, 1, 4, 21 };

        public static int SelectedFrequency
        {
            get
            {
                if (ShowThirds)
                {
                    // Third-octave mode indexes the full table directly.
                    return Frequency[SelectedFrequencyIndex];
                }
                else
                {
                    if (FrequencySimple[SelectedFrequencyIndex] == 0)
                    {
                        // Snaps to the middle of the index's group of three and writes the field
                        // directly, so no event fires: index 9, 10 or 11 becomes 10 (1000 Hz),
                        // index 20 becomes 19 (8000 Hz).
                        selectedFrequencyIndex = (int)Math.Floor(SelectedFrequencyIndex / 3.0) * 3 + 1;
                    }

                    return FrequencySimple[SelectedFrequencyIndex];
                }
            }
            set
            {
                // Frequencies are unique, so at most one index matches; a value not in the table
                // leaves the selection unchanged.
                for (int i = 0; i < Frequency.Length; i++)
                {
                    if (Frequency[i] == value)
                    {
                        SelectedFrequencyIndex = i;
                    }
                }
            }
        }

        private static int maxSPLType = 1;
        private static int selectedFrequencyIndex = 10;
        private static int selectedMappingAveragingIndex = 2;
        private static bool aWeighted = false;

        public static int SelectedFrequencyIndex
        {
            get { return selectedFrequencyIndex; }
            set
            {
                if (selectedFrequencyIndex != value)
                {
                    selectedFrequencyIndex = value;
                    RaiseFrequencyChangedEvent();
                }
            }
        }
        private static bool showThirds;

        public static bool ShowThirds
        {
            get { return showThirds; }
            set
            {
                // Turning thirds on changes nothing else; turning them off forces a valid octave
                // state.
                showThirds = value;

                if (!showThirds)
                {
                    // Third-octave averaging (index 0), or any index outside 1..3, becomes 1
                    // Octave.
                    if (SelectedMappingAveragingIndex < 1 || SelectedMappingAveragingIndex > 3)
                    {
                        SelectedMappingAveragingIndex = 1;
                    }

                    if (FrequencySimple[SelectedFrequencyIndex] == 0)
                    {
                        // Same snapping as the SelectedFrequency getter, but through the property,
                        // so a change raises FrequencyChangedEvent.
                        SelectedFrequencyIndex = (int)Math.Floor(SelectedFrequencyIndex / 3.0) * 3 + 1;
                    }
                }
            }
        }

        public static void RaiseFrequencyChangedEvent()
        {
            // Events are suppressed while LineArrayApplication.SuspendEvents is nonzero.
            if (LineArrayApplication.SuspendEvents != 0) {
                return;
            };
            if (FrequencyChangedEvent != null)
            {
                FrequencyChangedEvent();
            }
        }

        public static void RaiseSBPropertyChangedEvent(string property, object sender)
        {
            if (LineArrayApplication.SuspendEvents != 0)
            {
                return;
            };
            if (SBPropertyChangedEvent != null)
            {
                SBPropertyChangedEvent(property, sender);
            }
        }

        static System.Drawing.StringFormat sf_Left_LCenter;

        public static System.Drawing.Font SmallFont = new System.Drawing.Font("Microsoft Sans Serif", 11F, GraphicsUnit.Pixel);
        public static System.Drawing.Font SmallFontBold = new System.Drawing.Font("Microsoft Sans Serif", 11F, FontStyle.Bold, GraphicsUnit.Pixel);

        public static int LastMappingLevel = 0;

        public static int SelectedMappingAveragingIndex
        {
            get { return selectedMappingAveragingIndex; }
            set
            {
                if (selectedMappingAveragingIndex != value)
                {
                    selectedMappingAveragingIndex = value;
                    // The averaging mode shares the frequency-changed event, so listeners refresh
                    // on either change.
                    RaiseFrequencyChangedEvent();
                }
            }
        }

        public static bool AWeighted
        {
            get { return aWeighted; }
            set
            {
                if (aWeighted != value)
                {
                    aWeighted = value;
                    RaiseFrequencyChangedEvent();
                }
            }
        }

        public static int MaxSPLType
        {
            get { return maxSPLType; }
            set
            {
                // Only 0, 1 and 2 are accepted; other values are ignored without an event.
                if (maxSPLType != value && value >= 0 && value <= 2)
                {
                    maxSPLType = value;
                    RaiseSBPropertyChangedEvent("MaxSPLType", null);
                }
            }
        }

        public static string LevelModeStr
        {
            get
            {
                switch (selectedMappingAveragingIndex)
                {
                    case 0: return Frequency[SelectedFrequencyIndex] + " Hz";
                    case 1: return Frequency[SelectedFrequencyIndex] + " Hz (1 Octave)";
                    case 2: return Frequency[SelectedFrequencyIndex] + " Hz (3 Octaves)";
                    case 3: return "Broadband";
                }

                // Reached only for averaging indices outside 0..3; the upper band is clamped to
                // the table. Index 4 at frequency index 10 gives i2 = 10 + 4 - 4 + 1 = 11, i.e.
                // "1000 to 1250 Hz".
                int i1 = Math.Max(0, SelectedFrequencyIndex);
                int i2 = Math.Min(SBTools.Frequency.Length - 1,
                    SelectedFrequencyIndex + selectedMappingAveragingIndex - SBTools.MappingAveraging.Length + 1);
                return Frequency[i1] + " to " + Frequency[i2] + " Hz";
            }
        }

        public static bool MetricUnits
        {
            get { return ((SBTools.metricUnits)); }
            set
            {
                if (SBTools.metricUnits != value)
                {
                    SBTools.metricUnits = value;
                    // Fires directly on change, whatever SuspendEvents is.
                    if (UnitChangedEvent != null)
                    {
                        UnitChangedEvent();
                    }
                }
            }
        }

        public static string GetUnitOfLength()
        {
            if (metricUnits)
                return "m";
            else
                return "ft";
        }

        /// <summary>
        /// Converts meters to display units: 10 m shows as 32.8084 ft in imperial mode.
        /// </summary>
        public static float ConvertLength(float length)
        {
            if (metricUnits)
                return length;
            else
                return m2ft * length;
        }

        public static float ConvertLength(double length)
        {
            return ConvertLength((float)length);
        }

        /// <summary>
        /// Inverse of ConvertLength, taking a display value back to meters.
        /// </summary>
        public static float ConvertToMeter(float length)
        {
            if (!metricUnits)
            {
                length /= m2ft;
            }
            return length;
        }

        /// <summary>
        /// The input is always Fahrenheit; metric mode returns Celsius, so 212 gives 100.
        /// </summary>
        public static float ConvertTemperature(float fahrenheit)
        {
            if (metricUnits)
                return (fahrenheit - 32f) * 5f / 9f;
            else
                return fahrenheit;
        }

        /// <summary>
        /// Takes a display temperature back to Fahrenheit: 100 in metric mode gives 212.
        /// </summary>
        public static float ConvertToFahrenheit(float temperature)
        {
            if (metricUnits)
                return temperature * 9f / 5f + 32f;
            else
                return temperature;
        }

        public static float FahrenheitToCelsius(float fahrenheit)
        {
            return (fahrenheit - 32f) * 5f / 9f;
        }        
        public static void ConvertLength(ref RectangleF aRect)
        {
            if (!metricUnits)
            {
                aRect.X = aRect.X * m2ft;
                aRect.Y = aRect.Y * m2ft;
                aRect.Width = aRect.Width * m2ft;
                aRect.Height = aRect.Height * m2ft;
            }
        }

        public static void ResizeRectangle(ref Rectangle aRect, int marginX, int marginY)
        {
            // Integer division happens before the float conversion, so a margin of 5 shifts by 2
            // while the size grows by 5, and -3 shifts by -1.
            float f2 = marginX/2;
            float f3 = marginY/2;
            // Negative margins shrink the rectangle; a shrink larger than the width or height
            // leaves it unchanged.
            if ((marginX < 0 && aRect.Width < -marginX) || 
                (marginY < 0 && aRect.Height < -marginY))
            {
                return;
            }

            aRect.X = (int)(aRect.X - f2);
            aRect.Y = (int)(aRect.Y - f3);
            aRect.Width += marginX;
            aRect.Height += marginY;
        }

        private static PointF transform(Matrix trans, PointF toTransform)
        {
            // the transform method accepts point arrays as a parameter only,
            // therefore, we create an array of one element
            PointF[] points = new PointF[1] { toTransform };
            trans.TransformPoints(points);
            return points[0];
        }

        /// <summary>
        /// transform a point. 
        /// </summary>
        public static PointF transform(Matrix trans, float x, float y)
        {
            return transform(trans, new PointF(x, y));
        }

        #region Helper functions
        public static float GetMinInArray(float[] values)
        {
            try
            {
                // An empty array fails at index 0 and a null array at the first access; both
                // return 0.
                float min = values[0];
                for (int i = 1; i < values.Length; i++)
                    if (values[i] < min) min = values[i];
                return min;
            }
            catch { return 0; }

        }

        public static float GetMaxInArray(float[] values)
        {
            try
            {
                float max = values[0];
                for (int i = 1; i < values.Length; i++)
                    if (values[i] > max) max = values[i];
                return max;
            }
            catch { return 1; }
        }
        #endregion

        // Metode til logging af debug og fejl-beskeder

        public static void Log2File(string message)
        {
            Log2File(message, false);
        }
        public static void Log2File(string message, bool forceWrite)
        {
            // dont spoil speed if nothing should be logged
            if (!SettingsApplication.WriteDebugLogFile && !forceWrite)
                return;

            StreamWriter sw;
            // Locks on the shared Settings object so concurrent callers do not interleave appends;
            // the file is opened and closed on every call.
            lock (LineArrayApplication.Settings)
            {
                sw = File.AppendText(Logfile);
                // Each line is the local time text, a dot, the milliseconds, a colon and the
                // message.
                sw.WriteLine(DateTime.Now.ToString() + "." + DateTime.Now.Millisecond + ": " + message);
                sw.Close();
            }
        }
    }
    #endregion
}
