using System;
using AMS.Profile;
using BwBase.BeamWare2.Communication;
using System.Drawing;

namespace BeamWare2.Communication
{
    /// <summary>
    /// Class for a Lobe of a RHColumn.
    /// </summary>
    public class RHColumnDataLobe : IRHColumnDataLobe
    {
        #region private fields
        /// <summary>
        /// The beam center of the lobe.
        /// </summary>
        protected int _beamCenter = 4;

        /// <summary>
        /// Value of the Angle of Lobe.
        /// </summary>
        protected float _degrees = 0;

        /// <summary>
        /// The relative level of the lobe in relation to total power.
        /// </summary>
        protected float _relativeLevel = 0;
        #endregion

        #region Public members
        /// <summary>
        /// Lobe size of the lobe.
        /// </summary>
        public int LobeSize = 20;

        /// <summary>
        /// Focal point of the lobe.
        /// </summary>
        public float FocalPointX = 0.0f;

        /// <summary>
        /// Focal point of the lobe.
        /// </summary>
        public float FocalPointY = 0;

        /// <summary>
        /// True, if the lobe is defined by angle.
        /// False if the lobe is defined by focal point.
        /// </summary>
        public bool IsAngleControlled = true;

        /// <summary>
        /// Color that represents the focal point. Can be empty if the color is not explicitly set.
        /// </summary>
        public Color FocalPointColor = Color.Empty;

        /// <summary>
        /// The frequency index. Internally used by IconyxListener.
        /// </summary>
        public int HighPassFrequencyIndex = -1;
        #endregion

        #region Constructor
        /// <summary>
        /// Creates a new instance of a <see cref="RHColumnDataLobe"/> object.
        /// </summary>
        public RHColumnDataLobe()
        {
            FocalPointX = 0.0f;
            IsAngleControlled = true;
        }

        /// <summary>
        /// Creates a new instance of a <see cref="RHColumnDataLobe"/> object.
        /// </summary>
        /// <param name="beamCenter">The beam center of the lobe.</param>
        public RHColumnDataLobe(int beamCenter)
            : this()
        {
            try
            {
                BeamCenter = beamCenter;
            }
            catch (Exception)
            {
                BeamCenter = 4;            
            }
        }

        /// <summary>
        /// Creates a new instance of a <see cref="RHColumnDataLobe"/> object.
        /// </summary>
        /// <param name="coded">The an unsigned long value that represents all lobe information.</param>
        /// <param name="mainversion">The major number of the firmware version.</param>
        /// <param name="subversion">The minor number of the firmware version.</param>
        public RHColumnDataLobe(uint coded, byte mainversion, byte subversion)
        {
            // Full Reduce
            uint rel = coded & 0x000000ff;
            // Focal Point
            uint focalPoint = coded & 0x00001f00;
            focalPoint >>= 8;
            // Aperture
            uint aperture = coded & 0x0007e000;
            aperture >>= 13;
            // Steerin angle
            uint sa = coded & 0xfff80000;
            sa >>= 19;

            BeamCenter = (int)focalPoint;
            // Each reduce step is -0.5, so rel 12 gives RelativeLevel -6.
            RelativeLevel = ((float)rel / -2);
            LobeSize = (int)aperture;
            // Firmware 1.0/1.1 codes hundredths offset by 30 (sa 3000 gives 0); firmware 1.2 codes
            // tenths offset by 90 (sa 900 gives 0). For other versions Degrees keeps its default
            // of 0.
            if ((mainversion == 1) && (subversion <= 1))
                Degrees = (float)((sa / 100.0) - 30);
            else if ((mainversion == 1) && (subversion == 2))
                Degrees = (float)((sa / 10.0) - 90);

            IsAngleControlled = true;
            FocalPointX = 0;
            FocalPointY = 0;
        }
        #endregion

        #region properties
        /// <summary>
        /// Gets or sets a <see cref="System.Single"/> value that represents the reduce level (or gain) of this lobe.
        /// </summary>
        public float RelativeLevel
        {
            get
            {
                return _relativeLevel;
            }
            set
            {
                _relativeLevel = value;
            }
        }

        /// <summary>
        /// Gets or sets a <see cref="System.Int32"/> value that represents the beam center of this lobe. A value between 0 and 8 is allowed.
        /// </summary>
        public int BeamCenter
        {
            get
            {
                return _beamCenter;
            }
            set
            {
                _beamCenter = value;
            }
        }

        /// <summary>
        /// Gets or sets a <see cref="System.Single"/> value that represents the angle of this lobe.
        /// </summary>
        public float Degrees
        {
            get { return _degrees; }
            set { _degrees = value; }
        }
        #endregion

        #region Public methods
        /// <summary>
        /// Gets the unsigned long value that represent this lobe in protocol specification.
        /// </summary>
        /// <returns>An <see cref="System.UInt32"/> value the represents this lobe.</returns>
        public uint GetCodedData()
        {
            uint ret = 0;
            uint ReduceFull;
            
            // The reduce value is the absolute level times two, capped at 240 and truncated by the
            // cast. Example: -6.3 gives 12.6, stored as 12.
            ReduceFull = (uint)Math.Min(240, Math.Abs(2 * RelativeLevel));
            
            uint focalPoint = (uint)BeamCenter;
            focalPoint <<= 8;
            uint aperture = (uint)LobeSize;
            aperture <<= 13;
            // Always encoded in the 1.2 form, tenths offset by 90, whatever firmware the lobe was
            // read from. Degrees must be at least -90.
            uint StringAngle = ((uint)(Math.Round((90 + Degrees) * 10)));
            StringAngle <<= 19;

            // Fields are combined by addition, so BeamCenter must fit 5 bits and LobeSize 6 bits.
            // Example: level -6, center 4, size 20, 0 degrees gives 12 + 1024 + 163840 + 471859200
            // = 472024076.
            ret = ReduceFull + focalPoint + aperture + StringAngle;
            return ret;
        }

        /// <summary>
        /// Saves the lobe data to the specified ini object.
        /// </summary>
        /// <param name="theIni">The ini file to save the values to.</param>
        /// <param name="section">Name of the section to store the data in.</param>
        /// <param name="basis">Basis name (i.e. "Lobe[1]").</param>
        public void writeToIni(Ini theIni, string section, string basis)
        {
            // Only center, angle, level and size are stored. Focal point, control mode, color and
            // frequency index are not saved to the ini.
            theIni.SetValue(section, basis + ".SelectedCenter", BeamCenter.ToString());
            theIni.SetValue(section, basis + ".Degrees", Degrees.ToString());
            theIni.SetValue(section, basis + ".RelativeLevel", RelativeLevel.ToString());
            theIni.SetValue(section, basis + ".LobeSize", LobeSize.ToString());
        }

        /// <summary>
        /// Loads lobe data from specified ini file.
        /// </summary>
        /// <param name="theIni">The <see cref="AMS.Profile.Ini"/> object to load the values from.</param>
        /// <param name="section">Name of the section to load the data from.</param>
        /// <param name="basis">Basis name (i.e. "Lobe[1]").</param>
        public void loadFromIni(Ini theIni, string section, string basis)
        {
            // Current values serve as defaults for missing keys. Values are parsed with the
            // current culture, as ToString writes them, and a malformed value throws.
            BeamCenter = int.Parse(theIni.GetValue(section, basis + ".SelectedCenter", BeamCenter.ToString()));
            Degrees = float.Parse(theIni.GetValue(section, basis + ".Degrees", Degrees.ToString()));
            RelativeLevel = float.Parse(theIni.GetValue(section, basis + ".RelativeLevel", RelativeLevel.ToString()));
            LobeSize = int.Parse(theIni.GetValue(section, basis + ".LobeSize", LobeSize.ToString()));
        }

        /// <summary>
        /// Creates a clone of this object.
        /// </summary>
        /// <returns>An <see cref="BeamWare2.Communication.RHColumnDataLobe"/> object that is duplicated of this instance.</returns>
        public RHColumnDataLobe Clone()
        {
            RHColumnDataLobe ret = new RHColumnDataLobe();
            ret.LobeSize = this.LobeSize;
            ret.BeamCenter = this.BeamCenter;
            ret.RelativeLevel = this.RelativeLevel;
            ret.IsAngleControlled = this.IsAngleControlled;
            ret.Degrees = this.Degrees;
            ret.FocalPointX = this.FocalPointX;
            ret.FocalPointY = this.FocalPointY;
            ret.HighPassFrequencyIndex = this.HighPassFrequencyIndex;
            ret.FocalPointColor = this.FocalPointColor;
            return ret;
        }
        #endregion
    }
}
