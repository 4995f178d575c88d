/*
 * Models one placed loudspeaker box: a BoxType is positioned and tilted in the Y/Z side plane, and
 * the Box maps the type's relative source positions into absolute coordinates. Drawing and
 * bounding-box queries use the same translate-then-rotate mapping. AddBoxWithFilter combines each
 * source's per-lobe filter settings from a LineArray into a complex response per frequency band.
 * It then passes level, phase, max SPL and absolute position of each source to a cArray2D.
 * loadFilter is called on every lobe before any filter value is read.
 */
using System;
using System.Collections;
using System.Xml.Schema;
using System.Drawing;

using BwBase.BeamWare1;
using BwBase.Acoustics;

namespace BeamWare1
{
    /// <summary>
    /// A placed box of a given box type with position and tilt angle.
    /// </summary>
    public class Box : ISideView
    {
        /// <summary>
        /// Band window into wider per-band tables: bands 7 to 27 are read from the preEQ, filter
        /// and high-pass arrays, so firstFrequency + nFrequencies must stay within 31 for the preEQ
        /// lookup.
        /// </summary>
        public static int nFrequencies = 21;
        public static int firstFrequency = 7;

        private Point3D position = new Point3D(0d, 0d, 0d);
        private double angle = 0d;

        /// <summary>
        /// Constructor
        /// </summary>
        public Box(BoxType theBoxType)
        {
            boxType = theBoxType;
        }

        public Point3D Position
        {
            get { return position; }
            set
            {
                if (position != value)
                {
                    position = value;
                }
            }
        }

        private BoxType boxType;

        public BoxType BoxType
        {
            get { return boxType; }
            set
            {
                if (boxType != value)
                {
                    boxType = value;
                }
            }
        }

        public double Angle
        {
            get { return angle; }
            set
            {
                if (angle != value)
                {
                    angle = value;
                }
            }
        }

        /// <summary>
        /// Rotates the relative Y/Z by Angle degrees about the X axis, then offsets the result by
        /// the box position. The relative X is not used, so the result keeps the box's X. Example:
        /// Angle 90 and relative (0, 1, 0) give position plus (0, 0, 1), up to rounding.
        /// </summary>
        public Point3D GetTransformedToAbsolute(Point3D relativePosition)
        {
            double radians = Angle * Math.PI / 180;
            return new Point3D(position.X, position.Y + relativePosition.Y * Math.Cos(radians) - relativePosition.Z * Math.Sin(radians), position.Z + relativePosition.Y * Math.Sin(radians) + relativePosition.Z * Math.Cos(radians));
        }

        #region ISideView Member

        public event SideViewChangedDelegate SideViewChangedEvent;

        /// <summary>
        /// Draws the type's shape in box coordinates by translating the canvas to Y/Z and rotating
        /// it by angle, the same mapping GetTransformedToAbsolute applies to points.
        /// </summary>
        public void drawOnSideView(System.Drawing.Graphics canvas, float scale, Hashtable settings)
        {
            System.Drawing.Drawing2D.Matrix saveMatrix = canvas.Transform;
            canvas.TranslateTransform((float)position.Y, (float)position.Z);
            canvas.RotateTransform((float)angle);
            
            boxType.drawOnSideView(canvas, scale, settings);

            // Restoring the saved transform keeps later drawing from being offset and rotated by
            // this box.
            canvas.Transform = saveMatrix;
        }

        public System.Drawing.RectangleF GetBoundingBox()
        {
            System.Drawing.Drawing2D.Matrix matrix = new System.Drawing.Drawing2D.Matrix();
            matrix.Translate((float)position.Y, (float)position.Z);
            matrix.Rotate((float)angle);
            // The path is cloned because Transform changes a path in place, and the shape belongs
            // to the BoxType, which other boxes may reference.
            System.Drawing.Drawing2D.GraphicsPath rotatedShape = (System.Drawing.Drawing2D.GraphicsPath)boxType.Shape.Clone();
            rotatedShape.Transform(matrix);
            return rotatedShape.GetBounds();
        }

        #endregion

        /// <summary>
        /// For each source, sums the contributions of every lobe as complex amplitudes per band,
        /// then converts the sums to dB and degrees for array2D; addLevel is added in dB to every
        /// band.
        /// </summary>
        public void AddBoxWithFilter(LineArray myArray, cArray2D array2D, double addLevel)
        {
            #region Parameters
            float[] resultDB = new float[nFrequencies];
            float[] resultPhase = new float[nFrequencies];

            double CVel = 340d;

            // Pre-EQ is used only when the array supplies exactly 31 values; otherwise every band
            // gets 0 dB.
            float[] preEQ = new float[31];
            int i;

            for (i = 0; i < 31; i++)
			{
                if (myArray.PreEQ != null && myArray.PreEQ.Length == 31)
                {
                    preEQ[i] = myArray.PreEQ[i];
                }
                else
                {
                    preEQ[i] = 0;
                }
			}
            
            // Lobe centers start as null and are filled during the first source's pass, then
            // reused for all later sources.
            Point3D[] lobeCenter = new Point3D[myArray.LobeParameter.LobeCount];
            i = 0;
            while (i < myArray.LobeParameter.LobeCount)
            {
                lobeCenter[i] = null;
                myArray.LobeParameter.Lobes[i].loadFilter();
                i++;
            }
            
            // Scales each lobe so the summed lobes keep the level of one: 2 lobes give
            // -20·log10(2) ≈ -6.02 dB. With no lobes, each sum stays zero and every resultDB is
            // negative infinity.
            double totalCorrectionLevel = -20 * Math.Log10(myArray.LobeParameter.LobeCount);
            
            Point3D ABoxPosition = GetTransformedToAbsolute(boxType.getSourcePosition(0));


            #endregion

            for (i = 0; i < boxType.getSourceCount(); i++)
            {
                #region SourceParameters
                AcousticSourceType aSource = boxType.getSourceProperties(i);

                Point3D aSourcePosition = GetTransformedToAbsolute(boxType.getSourcePosition(i));
                double[] resultR = new double[nFrequencies];
                double[] resultI = new double[nFrequencies];

                #region Zero
                {
                    int f = 0;
                    while (f < nFrequencies)
                    {
                        resultR[f] = 0;
                        resultI[f] = 0;
                        f++;
                    }
                }
                #endregion

                int lobe = 0;
                double distance, x, filterTime, anglePhase, mag, phase;
                Point3D currentLobePointA, currentLobePointB, currentLobePoint;
                double[] levelHPF, phaseHPF;
                double pa, ph, p, pr, pi;
                while (lobe < myArray.LobeParameter.LobeCount)
                {
                    #region CalculateLobe
                    // With more sources than centers, sources are paired and BeamCenter indexes a
                    // pair. The center is then the midpoint of sources 2·BeamCenter and
                    // 2·BeamCenter+1; otherwise it is that single source.
                    if (lobeCenter[lobe] == null)
                    {
                        if (myArray.LobeParameter.NumberOfSources > myArray.LobeParameter.NumberOfCenters)
                        {
                            currentLobePointA = boxType.getSourcePosition(myArray.LobeParameter.Lobes[lobe].BeamCenter * 2);
                            currentLobePointB = boxType.getSourcePosition(myArray.LobeParameter.Lobes[lobe].BeamCenter * 2 + 1);
                            lobeCenter[lobe] = GetTransformedToAbsolute(new Point3D(0.5d * (currentLobePointA.X + currentLobePointB.X), 0.5d * (currentLobePointA.Y + currentLobePointB.Y), 0.5d * (currentLobePointA.Z + currentLobePointB.Z)));
                        }
                        else
                        {
                            lobeCenter[lobe] = GetTransformedToAbsolute(boxType.getSourcePosition(myArray.LobeParameter.Lobes[lobe].BeamCenter));
                        }
                    }

                    // In paired mode each source is measured from the midpoint with its partner
                    // (i+1 for even i, i-1 for odd), so both sources of a pair share one distance.
                    if (myArray.LobeParameter.NumberOfSources > myArray.LobeParameter.NumberOfCenters)
                    {
                        currentLobePointA = GetTransformedToAbsolute(boxType.getSourcePosition(i));
                        if (i % 2 == 0)
                        {
                            currentLobePointB = GetTransformedToAbsolute(boxType.getSourcePosition(i + 1));
                        }
                        else
                        {
                            currentLobePointB = GetTransformedToAbsolute(boxType.getSourcePosition(i - 1));
                        }
                        currentLobePoint = new Point3D(0.5d * (currentLobePointA.X + currentLobePointB.X), 0.5d * (currentLobePointA.Y + currentLobePointB.Y), 0.5d * (currentLobePointA.Z + currentLobePointB.Z));
                    }
                    else
                    {
                        currentLobePoint = aSourcePosition;
                    }

                    distance = Point3D.GetDistance(lobeCenter[lobe], currentLobePoint);
                    if (myArray.LobeParameter.NumberOfSources > myArray.LobeParameter.NumberOfCenters)
                    {
                        // The distance is made negative for sources with a lower index than the
                        // beam center, or in paired mode a lower pair index (i - i%2)/2; for
                        // example, source 5 is pair 2. This flips the steering delay across the
                        // center.
                        if (((i - i % 2) / 2) < myArray.LobeParameter.Lobes[lobe].BeamCenter)
                        {
                            distance = -distance;
                        }
                    }
                    else
                    {
                        if (i < myArray.LobeParameter.Lobes[lobe].BeamCenter)
                        {
                            distance = -distance;
                        }
                    }
                    // Projects the signed distance onto the beam angle to get a path difference,
                    // divides it by the speed value 340, and adds the lobe's per-source
                    // FilterDelay. Example: x 0.34 with zero FilterDelay gives 0.001.
                    x = distance * Math.Sin(myArray.LobeParameter.Lobes[lobe].BeamAngle * Math.PI / 180);
                    filterTime = x / CVel + myArray.LobeParameter.Lobes[lobe].FilterDelay[i];
                    // Phase per unit of frequency: a filterTime of 0.001 gives -0.36, so a band
                    // whose FilterFrequency is 1000 shifts by -360 degrees.
                    anglePhase = -360d * filterTime;

                    levelHPF = null;
                    phaseHPF = null;
                    // A negative HighPassFrequencyIndex means no high-pass, so levelHPF stays null
                    // and the band loop skips it.
                    if (myArray.LobeParameter.Lobes[lobe].HighPassFrequencyIndex >= 0)
                    {
                        Acoustics.CalculateTransferFunction(SBTools.Frequency[myArray.LobeParameter.Lobes[lobe].HighPassFrequencyIndex], out levelHPF, out phaseHPF);
                    }

                    for (int Frequency = 0; Frequency < nFrequencies; Frequency++)
                    {
                        // Levels are added in dB and phases in degrees; table indexes carry the
                        // firstFrequency offset, while the result arrays use the plain band index.
                        pa = myArray.LobeParameter.Lobes[lobe].FilterLevel[i, Frequency + firstFrequency] + myArray.LobeParameter.Lobes[lobe].RelativeLevel + preEQ[Frequency + firstFrequency];
                        ph = myArray.LobeParameter.Lobes[lobe].FilterPhase[i, Frequency + firstFrequency] + anglePhase * Acoustics.FilterFrequency[Frequency + firstFrequency];

                        if (levelHPF != null)
                        {
                            pa += levelHPF[Frequency + firstFrequency];
                            ph += phaseHPF[Frequency + firstFrequency];
                        }

                        pa += totalCorrectionLevel;
                        pa += addLevel;

                        // Converts dB to linear amplitude (pa -6 gives about 0.501), then polar to
                        // rectangular so the lobes sum with their phases.
                        p = Math.Pow(10, pa / 20);
                        pr = p * Math.Cos(ph * Math.PI / 180);
                        pi = p * Math.Sin(ph * Math.PI / 180);

                        resultR[Frequency] += pr;
                        resultI[Frequency] += pi;
                    }
                    #endregion
                    lobe++;
                }

                for (int f = 0; f < nFrequencies; f++)
                {
                    mag = Math.Sqrt(resultR[f] * resultR[f] + resultI[f] * resultI[f]);
                    phase = 0d;
                    // Recovers the full-circle angle: a zero real part gives ±90 degrees, and a
                    // negative real part moves the arctangent by π. For example, real -1 and
                    // imaginary 0 give -180 degrees; both zero give +90 with negative infinity dB.
                    if (resultR[f] == 0)
                    {
                        if (resultI[f] < 0)
                        {
                            phase = -Math.PI / 2;
                        }
                        else
                        {
                            phase = Math.PI / 2;
                        }
                    }
                    else
                    {
                        phase = Math.Atan(resultI[f] / resultR[f]);
                        if (resultR[f] < 0)
                        {
                            if (resultI[f] > 0)
                            {
                                phase += Math.PI;
                            }
                            else
                            {
                                phase -= Math.PI;
                            }
                        }
                    }
                    resultDB[f] = (float)(20 * Math.Log10(mag));
                    resultPhase[f] = (float)(phase * 180 / Math.PI);
                }

                //Calculate maxspl
                float[] curmaxspl = new float[nFrequencies];
                // Max SPL per band is taken from column SBTools.MaxSPLType of the source type's
                // table, indexed by band without the firstFrequency offset.
                for (int f = 0; f < nFrequencies; f++) curmaxspl[f] = aSource.maxspl[f, SBTools.MaxSPLType];
                // Each source is added at its absolute Y/Z, with the box angle turned by 180
                // degrees.
                array2D.AddBox(aSource.InternalBoxtypeID, curmaxspl, resultDB, resultPhase, (float)aSourcePosition.Y, (float)aSourcePosition.Z, (float)(Angle + 180d));
            }
            #endregion
        }
    }
}
