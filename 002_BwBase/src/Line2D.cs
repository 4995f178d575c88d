using System;
using System.Drawing;

namespace BwBase
{
    /// <summary>
    /// Line in Hesse normal form: distance = x*cos(alpha) + y*sin(alpha) - p, with alpha the normal
    /// direction.
    /// </summary>
    public class Line2D
    {
        double alpha;
        double p;

        // Erzeugt die zu zwei Punkten (xi, yi) gehörende Geradengleichung
        public Line2D(double x1, double y1, double x2, double y2)
        {
            // A vertical line has normal along the x axis, so alpha = 0 and p is the x intercept;
            // this also avoids dividing by zero in the slope.
            if (x1 == x2)
            {
                p = x1;
                alpha = 0;
                return;
            }
                
             // Steigung Geradengleichung
            double m = (y2 - y1) / (x2 - x1);
            // -1 ist der anfänglich bekannte Faktor vor Y
            double c = -1;
            // Berechnung der Konstanten der Geradengleichung
            // Beispiel: Durch die Punkte Q(4,4) und R(7,10) geht folgende Gerade
            // y = 2x - 4 umgestellt: c= -1; m= 2; n = -4

            double n = y1 - (m * x1);

            double norm = 1 / Math.Sqrt((m * m + c * c));
            // Sign of norm is chosen from the direction so that p matches the normal alpha.
            if (x2 > x1) norm = -norm;

            // The normal is the direction vector turned by 90 degrees, kept in [0, 2*pi).
            alpha = Geometry2D.GetAngleRadiant(x2-x1,y2-y1)+Math.PI/2;
            if (alpha < 0) alpha += 2 * Math.PI;

            p = -n*norm;
        }

        // Erzeugt eine Line mit einem Punkt x,y und dem Winkel zur x-Achse
        public Line2D(double x, double y, double alpha)
        {
            double m = Math.Tan(alpha);
            this.alpha = alpha + Math.PI/2;

            // -1 ist der anfänglich bekannte Faktor vor Y
            double c = -1;

            double n = y - m * x;

            double norm = 1.0 / Math.Sqrt((m*m + c*c));
            if (Math.Cos(alpha) > 0) norm = -norm;

            p = -n*norm;
        }

        public double GetDistanceTo(double x, double y)
        {
            // Signed distance; the result is its absolute value, so the side of the line is lost.
            double dist = x * Math.Cos(alpha) + y * Math.Sin(alpha) - p;

            return Math.Abs(dist);
        }

        public double GetDistanceTo(PointF p)
        {
            return GetDistanceTo(p.X, p.Y);
        }

        internal double P { get { return p; } }
        internal double Alpha { get { return alpha; } set { alpha = value; } }


        /// <summary>
        /// Fails for vertical lines: sin(alpha) is 0 when alpha is 0.
        /// </summary>
        public double Y(double x)
        {
            return (p-x * Math.Cos(alpha)) / Math.Sin(alpha);
        }
    }
}
