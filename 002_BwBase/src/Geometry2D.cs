/*
 * Holds 2-D geometry helpers for aiming a loudspeaker array. AutoFocusHelper spreads lobeCount
 * focus points over line-segment regions in proportion to the triangle each segment forms with the
 * array. It orders the regions by the slope from the array to their start points and spaces the
 * points along each segment by area. GetAngleRadiant gives a quadrant-aware angle, GetIntersection
 * solves two lines given by angle and offset, and GetDistance gives the Euclidean distance between
 * PointF values.
 */
using System;
using BwBase.BeamWare1;
using System.Drawing;

namespace BwBase
{
    /// <summary>
    /// This class contains some geometric functions mainly used for testing the acoustic beamforming for a loudspeaker array
    /// </summary>
    public class Geometry2D
    {
        /// <summary>
        /// Each region runs from (x2[i], y2[i]) to (x1[i], y1[i]). targetPoints is allocated with
        /// lobeCount entries, which are also written to the console at the end.
        /// </summary>
        public static void AutoFocusHelper(int lobeCount, float xArray, float yArray, float[] x1, float[] y1, float[] x2, float[] y2, out Point3D[] targetPoints)
        {

            int regionsCount = x1.Length;
            double[] regionsize = new double[regionsCount];
            double[] sortedRegionsize = new double[regionsCount];
            double sumregiongesamt = 0;
            int[] regionsizeIndex = new int[regionsCount];
            for (int i = 0; i < regionsCount; i++)
            {
                regionsizeIndex[i] = i;
            }
            // The array and region points are built with X = 0 and the 2-D coordinates read back
            // as Y and Z. arraypoint may move during the retry loop below.
            Point3D arraypoint = new Point3D(0, xArray, yArray);
            bool ok = true;
            do
            {
                ok = true;
                sumregiongesamt = 0;
                for (int i = 0; i < regionsCount; i++)
                {
                    // -10000 marks empty slots so the descending insertion sort below accepts the
                    // first slope. regionsize and regionsizeIndex are shifted together with it so
                    // the three arrays stay aligned.
                    sortedRegionsize[i] = -10000;
                }
                for (int i = 0; i < regionsCount; i++)
                {
                    Point3D p1 = new Point3D(0, x2[i], y2[i]);
                    Point3D p2 = new Point3D(0, x1[i], y1[i]);

                    double tanp1;

                    // Slope from the array to the region's start point; the regions end up ordered
                    // from largest to smallest slope.
                    tanp1 = (p1.Z - arraypoint.Z) / (p1.Y - arraypoint.Y);

                    // Triangle area from two sides and the sine of the angle GetAngle gives
                    // between them: 0.5·|array-p1|·|p1-p2|·sin.
                    double asize = 0.5 * Point3D.GetDistance(arraypoint, p1) * Point3D.GetDistance(p1, p2) * Math.Sin(Point3D.GetAngle(arraypoint, p1, p2));

                    for (int i2fill = 0; i2fill < regionsCount; i2fill++)
                    {
                        if (sortedRegionsize[i2fill] < tanp1)
                        {
                            for (int i2shift = (regionsCount - 2); i2shift >= i2fill; i2shift--)
                            {
                                sortedRegionsize[i2shift + 1] = sortedRegionsize[i2shift];
                                regionsizeIndex[i2shift + 1] = regionsizeIndex[i2shift];
                                regionsize[i2shift + 1] = regionsize[i2shift];

                            }
                            sortedRegionsize[i2fill] = tanp1;
                            regionsizeIndex[i2fill] = i;
                            regionsize[i2fill] = asize;

                            break;
                        }

                    }


                    // A zero area means the array lies on the segment's line, and the sizeTan step
                    // below divides by that same sine. The array is raised by 0.05 in Z and the
                    // whole pass restarts.
                    if (asize == 0)
                    {
                        ok = false;

                        arraypoint.Z = arraypoint.Z + 0.05;
                        break;
                    }
                    sumregiongesamt = sumregiongesamt + asize;
                }
            } while (!ok);
            int[] tickCount = new int[regionsCount];
            double[] rest = new double[regionsCount];
            int assignedTicks = 0;
            for (int i2 = 0; i2 < regionsCount; i2++)
            {
                // Largest-remainder split: each region first gets the floor of its share. For
                // example, lobeCount 5 with areas 3 and 1 gives shares 3.75 and 1.25, so 3 and 1
                // with remainders 0.75 and 0.25.
                tickCount[i2] = (int)Math.Floor(lobeCount * regionsize[i2] / sumregiongesamt);// unterer Wert
                rest[i2] = lobeCount * regionsize[i2] / sumregiongesamt - ((double)tickCount[i2]);
                assignedTicks = assignedTicks + tickCount[i2];
            }
            // Leftover lobes go one at a time to the largest remaining remainder, which is then
            // zeroed so a region gains at most one extra. In the example, the first region ends
            // with 4.
            while (!(assignedTicks >= lobeCount))
            {
                double maxrest = 0;
                int maxrestpos = 0;
                for (int isuche = 0; isuche < regionsCount; isuche++)
                {
                    if (rest[isuche] > maxrest)
                    {
                        maxrestpos = isuche;
                        maxrest = rest[isuche];
                    }
                }
                tickCount[maxrestpos] = tickCount[maxrestpos] + 1;
                assignedTicks = assignedTicks + 1;
                rest[maxrestpos] = 0;
            }


            int targetOffset = 0;

            targetPoints = new Point3D[lobeCount];
            for (int i2 = 0; i2 < regionsCount; i2++)
            {
                Point3D p1 = new Point3D(0, x2[regionsizeIndex[i2]], y2[regionsizeIndex[i2]]);
                Point3D p2 = new Point3D(0, x1[regionsizeIndex[i2]], y1[regionsizeIndex[i2]]);
                double cumsizex = 0.5 * Point3D.GetDistance(arraypoint, p1) * Point3D.GetDistance(p1, p2) * Math.Sin(Point3D.GetAngle(arraypoint, p1, p2));
                double size;
                // Per-lobe area: a lone region divides by tickCount-1 so its points reach both
                // ends. The outer regions divide by tickCount-0.5 because the first piece is
                // half-sized, and middle regions divide by tickCount.
                if (regionsCount == 1)
                {
                    size = cumsizex / ((double)(tickCount[i2] - 1));
                }
                else if ((i2 == 0 || i2 == (regionsCount - 1)))
                {
                    size = cumsizex / ((double)(tickCount[i2] - 0.5));
                }
                else
                {
                    size = cumsizex / ((double)(tickCount[i2]));
                }
                for (int j2 = 0; j2 < tickCount[i2]; j2++)
                {
                    double disTan = Point3D.GetDistance(arraypoint, p1);
                    // Converts an area into a length along the segment. A triangle with its apex
                    // at the array and base sizeTan has area size/2, so sizeTan is half the base
                    // that holds one piece; the point sits sizeTan from p1 toward p2.
                    double sizeTan = size / (disTan * Math.Sin(Point3D.GetAngle(arraypoint, p1, p2)));
                    double yPoint = (p1.Y + (p2.Y - p1.Y) * sizeTan / (Point3D.GetDistance(p2, p1)));
                    double zPoint = (p1.Z + (p2.Z - p1.Z) * sizeTan / (Point3D.GetDistance(p2, p1)));
                    // The very first target is the start of the first region itself, and p1 then
                    // moves only half a step.
                    if (i2 == 0 && j2 == 0)
                    {
                        targetPoints[0] = p1;
                        p1 = new Point3D(0, yPoint, zPoint);
                    }
                    else
                    {

                        targetPoints[j2 + targetOffset] = new Point3D(0, yPoint, zPoint);

                        // Later p1 advances a full step (2·sizeTan), so the next point again lands
                        // half a step past the new start.
                        double yshift = p1.Y + 2 * (p2.Y - p1.Y) * sizeTan / (Point3D.GetDistance(p2, p1));
                        double zshift = p1.Z + 2 * (p2.Z - p1.Z) * sizeTan / (Point3D.GetDistance(p2, p1));
                        //shift p1
                        p1 = new Point3D(0, yshift, zshift);
                    }

                }
                targetOffset = targetOffset + tickCount[i2];
            }
            for (int i = 0; i < targetPoints.Length; i++)
            {
                Console.WriteLine("i: " + targetPoints[i]);
            }
        }
        /// <summary>
        /// Gets angle, [-PI,PI]
        /// </summary>
        /// <param name="dx"></param>
        /// <param name="dy"></param>
        /// <returns></returns>
        public static double GetAngleRadiant(double dx, double dy)
        {
            // Returns angles in (-π, π]. dx = 0 gives ±π/2 by the sign of dy (π/2 when both are
            // zero), and dy = 0 gives 0 or π. For example, dx = -1, dy = -1 takes the last branch:
            // -π + atan(1) = -3π/4.
            if (dx == 0)
            {
                if (dy < 0)
                    return -System.Math.PI / 2;
                else
                    return System.Math.PI / 2;
            }
            //x!=0
            if (dy == 0)
            {
                if (dx < 0)
                    return System.Math.PI;
                else
                    return 0;
            }
            //x!=0&&y!=0
            if (dx > 0)
                return System.Math.Atan(dy / dx);
            else if (dy > 0)
                return System.Math.PI + System.Math.Atan(dy / dx);
            else
                return -System.Math.PI + System.Math.Atan(dy / dx);

        }
        /// <summary>
        /// Berechnet den Schnittpunkt der beiden Geraden (aber nur, wenn diese mindestens 0.00001 rad Winkel einschließen, da sonst der Graph numerisch sehr ungenau wird)
        /// </summary>
        /// <param name="g1">Erste Gerade</param>
        /// <param name="g2">Zweite Gerade</param>
        /// <param name="intersection">Schnittpunkt der beiden Geraden</param>
        /// <returns>true, wenn alles okay</returns>
        public static bool GetIntersection(Line2D g1, Line2D g2, out PointF intersection)
        {
            intersection = new PointF(0, 0);

            // Below a 0.00001 rad difference in Alpha, the lines count as parallel and false is
            // returned with intersection left at (0, 0).
            double phiDifference = Math.Abs(g1.Alpha - g2.Alpha);
            if (phiDifference < 0.00001)
            {
                return false;
            }

            double cosalpha1 = Math.Cos(g1.Alpha);
            double cosalpha2 = Math.Cos(g2.Alpha);
            double sinalpha1 = Math.Sin(g1.Alpha);
            double sinalpha2 = Math.Sin(g2.Alpha);

            double arg1 = (-g1.P);
            double arg2 = (-g2.P);

            // Cramer's rule on x·cos α + y·sin α = P for both lines, with d equal to sin(α2 - α1).
            double d = (cosalpha1 * sinalpha2 - cosalpha2 * sinalpha1);
            intersection.X = (float)((sinalpha1 * arg2 - sinalpha2 * arg1) / d);
            intersection.Y = (float)((arg1 * cosalpha2 - arg2 * cosalpha1) / d);
            return true;
        }
        public static float GetDistance(PointF p1, PointF p2)
        {
            return (float)Math.Sqrt((p1.X - p2.X) * (p1.X - p2.X) + (p1.Y - p2.Y) * (p1.Y - p2.Y));
        }
    }
}
