/*
 * Orders names such as COM9 and COM10 by the number after their first three characters, so COM9
 * sorts first; unparsable, too-short or null names count as 0.
 */
using System.Windows.Forms;
using System.Collections;
using BeamWare2;

namespace BeamWare2
{
    public class COMPortComparer : IComparer
    {
        public COMPortComparer()
        {
        }

        public int Compare(object x, object y)
        {
            int ix = 0;
            int iy = 0;

            try
            {
                ix = int.Parse(x.ToString().Substring(3));
            }
            catch{}

            try
            {
                iy = int.Parse(y.ToString().Substring(3));
            }
            catch{}

            return ix - iy;
        }
    }
}
