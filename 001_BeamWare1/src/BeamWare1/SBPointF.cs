/*
 * Serializable mutable wrapper around a PointF, with constructors taking float, double or PointF
 * coordinates. The double overload casts to float and so drops precision. Point returns the
 * wrapped struct by value.
 */
using System;
using System.Drawing;

namespace BeamWare1
{
    [Serializable()]
    public class SBPointF
    {
        private PointF myPointF;

        public SBPointF()
        {
            this.myPointF = new PointF(0, 0);
        }

        public SBPointF(Single x, Single y)
        {
            this.myPointF = new PointF(x, y);
        }

        public SBPointF(PointF anPoint)
        {
            this.myPointF = new PointF(anPoint.X, anPoint.Y);
        }

        public SBPointF(double x, double y)
        {
            this.myPointF = new PointF((float)x, (float)y);
        }

        public Single X
        {
            get { return myPointF.X; }
            set
            {
                // Writes only a changed value; an equal value leaves the point untouched.
                if (value != myPointF.X)
                {
                    myPointF.X = value;
                }
            }
        }
        public Single Y
        {
            get { return myPointF.Y; }
            set
            {
                if (value != myPointF.Y)
                {
                    myPointF.Y = value;
                }
            }
        }

        public PointF Point
        {
            get { return myPointF; }
        }
    }
}
