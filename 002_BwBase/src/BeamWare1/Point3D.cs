/*
 * Holds a 3D point with mutable coordinates and draws it as a small red square on a side view laid
 * out in the Y–Z plane, ignoring X. Static helpers compute the straight-line distance between two
 * points and, by the law of cosines on those distances, the angle at the middle point of three.
 */
namespace BwBase.BeamWare1
{
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Runtime.CompilerServices;
using System.Xml.Schema;
using System.Windows.Forms;

public class Point3D : ISideView
{
    #region add variable
        /// <summary>
        /// Add and remove are synchronized on the instance, so concurrent subscribers cannot
        /// overwrite each other's change to d.
        /// </summary>
        public event SideViewChangedDelegate SideViewChangedEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { d += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { d -= value; }
        }
        private SideViewChangedDelegate d;
    #endregion

    #region get/set variable

        public  double X {
            get { return x;}
            set { x=value;}
        }
        public  double Y {
            get { return y;}
            set { y=value;}
        }
        public  double Z {
            get { return z;}
            set { z=value;}
        }
        private double x;
        private double y;
        private double z;
    #endregion
    #region constructor
        public Point3D(double aX, double aY, double aZ)
        {
            x = aX;
            y = aY;
            z = aZ;
        }
        /// <summary>
        /// The two-argument form takes Y and Z and places the point at X = 0.
        /// </summary>
        public Point3D(double aY, double aZ)
        {
            x = 0.0;
            y = aY;
            z = aZ;
        }
        public Point3D()
        {
            x = 0.0;
            y = 0.0;
            z = 0.0;
        }
    #endregion //constructor
    #region override function
        public override string ToString()
        {
            return "X=" + this.x + "; Y=" + this.y + "; Z=" + this.z;
        }
    #endregion //override function

    #region public function

        /// <summary>
        /// Pen width is divided by scale, so scale 50 gives a 0.02-unit outline; the square is 0.02
        /// wide, centred on (y, z).
        /// </summary>
        public void drawOnSideView(Graphics canvas, float scale, Hashtable settings)
        {
            canvas.DrawRectangle(new Pen(Color.Red, 1 / scale),
                (float)(y - 0.01),
                (float)(z - 0.01), (float)(0.02), (float)(0.02));
        }
        /// <summary>
        /// Matches the drawn square: y=1, z=2 gives (0.99, 1.99, 0.02, 0.02).
        /// </summary>
        public RectangleF GetBoundingBox()
        {
            return new RectangleF((float)(y - 0.01),
                (float)(z - 0.01), (float)(0.02), (float)(0.02));
        }
    #endregion

    #region static function
        public static double GetDistance(Point3D p1, Point3D p2)
        {
            return Math.Sqrt((p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y) + (p2.Z - p1.Z) * (p2.Z - p1.Z));
        }
        public static double GetAngle(Point3D p1, Point3D p2, Point3D p3)
        {
            double p2p3 = Point3D.GetDistance(p2, p3);
            double p1p3 = Point3D.GetDistance(p1, p3);
            double p1p2 = Point3D.GetDistance(p1, p2);

            // Angle at p2 in radians, 0 to π. For p1=(0,1,0), p2=origin, p3=(0,0,1), distances are
            // 1, √2, 1, so (1+1−2)/2 = 0 and acos gives π/2. If p1 or p3 equals p2, this is 0/0
            // and returns NaN.
            double angle = Math.Acos((p2p3 * p2p3 + p1p2 * p1p2 - p1p3 * p1p3) / (2 * p2p3 * p1p2));

            return angle;
        }
    #endregion
}
}
