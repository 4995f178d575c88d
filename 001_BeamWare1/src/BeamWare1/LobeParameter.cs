using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;

namespace BeamWare1
{
    /// <summary>
    /// The beams of one line array. Every change of a beam is reported through
    /// LobeParameterChangedEvent and to the array (LineArray.LineArrayChanged).
    /// </summary>
    public class LobeParameter
    {
        /// <summary>
        /// The beam sizes (opening angles in degrees) offered for every array type; 0 is "Uni", the
        /// whole column without taper. Each size has its filter file per array type.
        /// </summary>
        public static readonly int[] AllLobeSizes = new int[] { 0, 10, 15, 20, 25, 30, 40 };

        private LineArray array;
        private FixingObjectType fixingObjectType;
        private SingleLobeParameter[] lobes = new SingleLobeParameter[0];

        public event LobeParameterChangedEventHandler LobeParameterChangedEvent;

        public LobeParameter(LineArray anArray)
        {
            array = anArray;
            if (array != null)
            {
                fixingObjectType = array.FixingObject.FixingObjectType;
                LobeCount = 1;
            }
        }

        public LineArray Array
        {
            get { return array; }
        }

        /// <summary>
        /// The frame the beams are computed for; beam centres past the new type's last centre move
        /// to its last centre.
        /// </summary>
        public FixingObjectType FixingObjectType
        {
            get { return fixingObjectType; }
            set
            {
                fixingObjectType = value;
                foreach (SingleLobeParameter lobe in lobes)
                {
                    if (lobe.BeamCenter >= NumberOfCenters) lobe.BeamCenter = NumberOfCenters - 1;
                }
            }
        }

        /// <summary>Index of the frame in the Katalog and the DCCReader tables.</summary>
        public int DCCIndex
        {
            get { return Katalog.GetIndexOf(fixingObjectType); }
        }

        public int NumberOfSources
        {
            get { return DCCReader.DCCSources[DCCIndex]; }
        }

        public int NumberOfCenters
        {
            get { return DCCReader.DCCCenters[DCCIndex]; }
        }

        public int[] LobeSizes
        {
            get { return AllLobeSizes; }
        }

        public SingleLobeParameter[] Lobes
        {
            get { return lobes; }
        }

        /// <summary>
        /// Setting keeps the first beams; new beams start at the middle centre with the default
        /// colour of their number.
        /// </summary>
        public int LobeCount
        {
            get { return lobes.Length; }
            set
            {
                if (value < 0 || value == lobes.Length) return;
                SingleLobeParameter[] newLobes = new SingleLobeParameter[value];
                for (int i = 0; i < value; i++)
                {
                    newLobes[i] = (i < lobes.Length) ? lobes[i] : new SingleLobeParameter(this, i + 1);
                }
                lobes = newLobes;
                RaiseLobeParameterChangedEvent();
            }
        }

        internal void RaiseLobeParameterChangedEvent()
        {
            if (LineArrayApplication.SuspendEvents != 0) return;
            if (LobeParameterChangedEvent != null) LobeParameterChangedEvent();
            if (array != null) array.LineArrayChanged();
        }

        /// <summary>
        /// Reads a beam filter: the file given by filename up to its last '#', for the beam centre
        /// after the '#' (see SingleLobeParameter.getFilterFileName). The file is text; after the
        /// line "centres C" and the line "delay D" (seconds, the same for every source) come 31
        /// lines "frequency halfAperture", one per third-octave band. Within halfAperture centre
        /// steps of the beam centre the sources play at full level in that band; beyond it the level
        /// falls with a half cosine over two steps to -60 dB. The phase is 0. Where the sources
        /// outnumber the centres they come in pairs, a centre lying between its two sources.
        /// </summary>
        public static void loadFilterFromFile(string filename, ref float[] delay, ref float[,] level, ref float[,] phase)
        {
            int hash = filename.LastIndexOf('#');
            int centre = int.Parse(filename.Substring(hash + 1), CultureInfo.InvariantCulture);
            string[] lines = File.ReadAllLines(filename.Substring(0, hash));
            int centres = int.Parse(lines[0].Split(' ')[1], CultureInfo.InvariantCulture);
            float d = float.Parse(lines[1].Split(' ')[1], CultureInfo.InvariantCulture);
            int sources = delay.Length;
            int perCentre = sources > centres ? 2 : 1;
            double position = perCentre * centre + (perCentre - 1) * 0.5;
            for (int f = 0; f < 31; f++)
            {
                double halfAperture = double.Parse(lines[2 + f].Split(' ')[1], CultureInfo.InvariantCulture);
                for (int i = 0; i < sources; i++)
                {
                    double offset = (Math.Abs(i - position) - (perCentre - 1) * 0.5) / perCentre;
                    double beyond = Math.Max(0, offset - halfAperture) / 2;
                    double gain = beyond >= 1 ? 0.001 : Math.Max(0.001, 0.5 * (1 + Math.Cos(Math.PI * beyond)));
                    level[i, f] = (float)(20 * Math.Log10(gain));
                    phase[i, f] = 0;
                }
            }
            for (int i = 0; i < sources; i++) delay[i] = d;
        }
    }
}
