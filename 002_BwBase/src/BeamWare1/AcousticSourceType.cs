namespace BwBase.BeamWare1
{
    public class AcousticSourceType
    {

        /// <summary>
        /// gain-values in dB
        /// </summary>
        public float[,] level;

        /// <summary>
        /// phase values in rad
        /// </summary>
        public float[,] phase;

        /// <summary>
        /// max SPL value
        /// </summary>
        public float[,] maxspl;

        private string identifier;

        public int InternalBoxtypeID;

        public AcousticSourceType(string anIdentifier, float[,] MaxSPL, float[,] Level, float[,] Phase)
        {
            identifier = anIdentifier;
            level = (float[,])Level.Clone();
            phase = (float[,])Phase.Clone();
            maxspl = (float[,])MaxSPL.Clone();

            InternalBoxtypeID = BwBase.Acoustics.cArray2D.AddBoxType(level, phase);
        }
    }
}
