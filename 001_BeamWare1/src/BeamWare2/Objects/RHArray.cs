/*
 * Models one array in an RHProject: its type, placement, lobe settings and pre-EQ, the columns
 * assigned to it, and the list-view row, group and layout icon that show it. State is kept twice,
 * in plain fields and in a cached SBProperties block under "Szene." keys. The BeamWare1Properties
 * getter builds that block from the fields when it is null, and its setter copies an assigned
 * block back into the fields and lobes. Hardware data enters through UpdateFromHardware, which
 * drops the block so it is rebuilt, and UpdateFromHardwareExtraData, which writes decoded bytes
 * straight into it; EncodeExtra reads the block back into the same byte layout. No column
 * references are held here: getColumns asks the project on each call, so status, icon and image
 * key follow the project's current columns, and property setters refresh the list row and raise
 * SBPropertyChangedEvent, HardwareDataChanged or both.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Drawing;
using BeamWare2.Communication;
using BwBase;
using CALDATO;
using BeamWare1;
using System.Windows.Forms;

namespace BeamWare2.Objects
{
    public class RHArray
    {
        /// <summary>
        /// Length in bitmap pixels of the default focus vector. It is static, so every array shares
        /// it, and the FocusPointInBitmap getter overwrites it with a fifth of the smaller layout
        /// bound each time it computes a default.
        /// </summary>
        public static int PixelStdOpeningAngle = 100;

        /// <summary>
        /// Marker for an array not yet placed on the layout bitmap; new arrays start here unless
        /// the icon-position constructor gives a point.
        /// </summary>
        public static PointF UndefinedPosInBitmap = new PointF(-100000, -100000);

        /// <summary>
        /// Fallback focal point colour per lobe, used when a lobe's own colour is empty. There are
        /// sixteen entries and they are indexed directly by lobe number in BeamWare1Properties.
        /// </summary>
        public static System.Drawing.Color[] DefaultFocalPointColor = new Color[] { System.Drawing.Color.Red, System.Drawing.Color.Blue, System.Drawing.Color.Green, System.Drawing.Color.Yellow, System.Drawing.Color.Violet, System.Drawing.Color.Turquoise, System.Drawing.Color.Magenta, System.Drawing.Color.Cyan, System.Drawing.Color.Khaki, System.Drawing.Color.HotPink, System.Drawing.Color.LightBlue, System.Drawing.Color.LightCyan, System.Drawing.Color.LightGreen, System.Drawing.Color.Pink, System.Drawing.Color.Plum, System.Drawing.Color.DarkGray, };

        /// <summary>
        /// Decides column count, DCCReader table index, type label and icon size; stays Undefined
        /// until a type is given.
        /// </summary>
        private RHArrayType arrayType;

        /// <summary>
        /// Project used to keep new array names unique and to find the columns whose Array points
        /// at this instance.
        /// </summary>
        private RHProject myProject;

        private string description;

        private string comment;

        /// <summary>
        /// -1 means no canvas slot. CanvasArray labels only 0..7 and puts this back to -1 while any
        /// column slot is empty.
        /// </summary>
        private int canvasid;

        /// <summary>
        /// Where the array icon sits on the layout bitmap; UndefinedPosInBitmap until placed.
        /// </summary>
        private System.Drawing.PointF posInBitmap;

        /// <summary>
        /// Offset of the focus point from the icon. The value (0,0) counts as empty and makes the
        /// FocusPointInBitmap getter compute a default vector instead.
        /// </summary>
        private System.Drawing.PointF focusPointInBitmap;

        /// <summary>
        /// x, y, z, h, v and r go into the properties block as Szene.LineArrays[0].Real.X .. Real.R
        /// and are shown in list columns 5..10.
        /// </summary>
        private float x;

        private float y;

        private float z;

        private float h;

        private float v;

        private float r;

        /// <summary>
        /// Cached properties block; null means the BeamWare1Properties getter rebuilds it from the
        /// fields on next access.
        /// </summary>
        private BwBase.SBProperties beamware1properties;

        /// <summary>
        /// Array identity, also written into the block as Szene.BeamWare2ArrayID whenever the block
        /// is read.
        /// </summary>
        private uint id;

        /// <summary>
        /// Live lobe list; the Lobes property hands out this same list, so callers' edits change it
        /// directly.
        /// </summary>
        private List<RHColumnDataLobe> lobes;

        /// <summary>
        /// Created on first use by PreEQAreas; holds area indexes that EncodeExtra packs into one
        /// bit mask byte.
        /// </summary>
        private List<int> preEQAreas;

        /// <summary>
        /// Stays null until a properties block is assigned through the setter; EncodeExtra then
        /// writes a pre-EQ count of zero.
        /// </summary>
        private float[] preeq;

        private int[] fir;

        /// <summary>
        /// bw1_x, bw1_y and bw1_v map to Position.Y, Position.Z and CradleAngle of the block, in
        /// that order; bw1_y starts at 2.
        /// </summary>
        private float bw1_x;

        private float bw1_y;

        private float bw1_v;

        /// <summary>
        /// Raised by setters of values that belong to the saved project data, with the property
        /// name and this array.
        /// </summary>
        public event CALDATO.SBPropertyChangedEventHandler SBPropertyChangedEvent;

        /// <summary>
        /// A plain delegate field rather than an event, so outside code assigns it directly; raised
        /// when data that the hardware holds changes.
        /// </summary>
        public CALDATO.SBPropertyChangedEventHandler HardwareDataChanged;

        /// <summary>
        /// Cached icon drawn once by the LayoutIcon getter; setting it to null forces a redraw.
        /// </summary>
        private Bitmap layoutIcon;

        /// <summary>
        /// List row created on first access; several setters write into its sub-items, so touching
        /// them creates it.
        /// </summary>
        private ListViewItem listOfArrayItem;

        private ListViewGroup columnGroup;

        /// <summary>
        /// Builds an untyped, unplaced array with one default lobe, a fresh ID and a project-unique
        /// name.
        /// </summary>
        public RHArray(RHProject myProject)
        {
            this.description = "new Array";
            // Names are tried as "new Array", "new Array 2", "new Array 3" and so on; with the
            // first two taken, the new array becomes "new Array 3".
            int index = 2;
            while (myProject.getArray(description) != null)
            {
                description = "new Array " + index;
                index++;
            }

            this.posInBitmap = UndefinedPosInBitmap;
            this.focusPointInBitmap = new System.Drawing.PointF(0, 0);
            this.canvasid = -1;
            this.x = 0;
            this.y = 0;
            this.z = 0;
            this.h = 0;
            this.v = 0;
            this.r = 0;
            this.bw1_v = 0;
            this.bw1_x = 0;
            this.bw1_y = 2;

            layoutIcon = null;
            listOfArrayItem = null;

            arrayType = RHArrayType.Undefined;

            beamware1properties = null;

            // The random double is scaled by 0xFFFFFFFF and cast to uint; a value in [0,1) gives
            // an ID from 0 up to just below 0xFFFFFFFF.
            id = (uint)(Commons.Random.NextDouble() * 0xFFFFFFFF);

            // Every array starts with exactly one default lobe, which the typed constructor then
            // centres.
            lobes = new List<RHColumnDataLobe>();

            // defaultlobe
            lobes.Add(new RHColumnDataLobe());

            // Assigned last; the naming loop above uses the parameter, not this field.
            this.myProject = myProject;
        }

        /// <summary>
        /// Typed constructor; it sets arrayType directly, so no list row is touched and no event
        /// fires.
        /// </summary>
        public RHArray(RHProject myProject, RHArrayType type)
            : this(myProject)
        {
            arrayType = type;
            // The type must be set first because ArrayTypeBeamWare1Index reads it; the default
            // lobe is centred at half of that type's DCCReader.DCCCenters entry.
            lobes[0].BeamCenter = DCCReader.DCCCenters[ArrayTypeBeamWare1Index] / 2;
        }

        /// <summary>
        /// Typed constructor that also places the icon on the layout bitmap.
        /// </summary>
        public RHArray(RHProject myProject, RHArrayType type, PointF iconPosition)
            : this(myProject, type)
        {
            // Assigned to the field, so no SBPropertyChangedEvent is raised during construction.
            posInBitmap = iconPosition;
        }

        /// <summary>
        /// Creates an array from online column data; UpdateFromHardware overwrites the generated
        /// name, ID and default lobe.
        /// </summary>
        public RHArray(RHProject myProject, RHColumnData onlinedata)
            : this(myProject)
        {
            // Runs after the base constructor, so the type, ID and lobes from the hardware replace
            // the defaults.
            UpdateFromHardware(onlinedata);
        }

        /// <summary>
        /// Decodes the extra data block (the layout EncodeExtra writes) into the cached properties
        /// block: audience areas, position, cradle angle, comment and, past byte 128, pre-EQ.
        /// Writes go through BeamWare1Properties on the existing block, so the setter never runs
        /// and fields such as bw1_x, preeq and PreEQAreas keep their old values; EncodeExtra and
        /// addProperties read the block and see the new ones.
        /// </summary>
        public void UpdateFromHardwareExtraData(byte[] _data)
        {
            // Input must be a non-empty multiple of 128 bytes; anything else is ignored without
            // touching the block.
            if ((_data.Length % 128 != 0) || (_data.Length == 0))
                return;
            

            // Byte 0 is the audience area count in both layouts.
            byte _AudienceAreaCount = _data[0];
            bool twentyByteLayout = true;

            // The float at byte 61 picks the layout: it is kept as the 20-byte layout when it is 0
            // or has magnitude between 0.001 and 1000, and is not NaN or infinite. For example 1.5
            // keeps the 20-byte layout, while 1e-5 or 5000 switches to the 16-byte layout.
            float _usualyFDlyOffset = BitConverter.ToSingle(_data, 61);
            if ((_usualyFDlyOffset < -1000) || (_usualyFDlyOffset > 1000) || (_usualyFDlyOffset > 0 && _usualyFDlyOffset < 0.001) || (_usualyFDlyOffset < 0 && _usualyFDlyOffset > -0.001) || (float.IsNaN(_usualyFDlyOffset)) || (float.IsInfinity(_usualyFDlyOffset)))
                twentyByteLayout = false;

            // 20-byte layout: areas from byte 1, then Position.Y, Position.Z and CradleAngle at
            // 61, 65 and 69, then the comment.
            if (twentyByteLayout)
            {
                // A count of 0 writes no area keys, so any areas already in the block stay as they
                // were.
                if (_AudienceAreaCount > 0)
                {
                    BeamWare1Properties.setValue("Szene.AudienceAreas.Count", (int)_AudienceAreaCount);
                    // Area i occupies bytes 20*i+1 to 20*i+20 as P1.X, P1.Y, P2.X, P2.Y and ear
                    // height; area 2 ends at byte 60, just before the fixed fields.
                    for (byte i = 0; i < _AudienceAreaCount; i++)
                    {
                        float _p1x = BitConverter.ToSingle(_data, i * 20 + 1);
                        // NaN or infinite values fall back to 5, 0, 20, 0 and 1.2; the first four
                        // match the single area the getter creates by default.
                        if ((float.IsInfinity(_p1x)) || (float.IsNaN(_p1x)))
                            _p1x = 5;
                        float _p1y = BitConverter.ToSingle(_data, i * 20 + 5);
                        if ((float.IsInfinity(_p1y)) || (float.IsNaN(_p1y)))
                            _p1y = 0;
                        float _p2x = BitConverter.ToSingle(_data, i * 20 + 9);
                        if ((float.IsInfinity(_p2x)) || (float.IsNaN(_p2x)))
                            _p2x = 20;
                        float _p2y = BitConverter.ToSingle(_data, i * 20 + 13);
                        if ((float.IsInfinity(_p2y)) || (float.IsNaN(_p2y)))
                            _p2y = 0;
                        float _earheight = BitConverter.ToSingle(_data, i * 20 + 17);
                        if ((float.IsInfinity(_earheight)) || (float.IsNaN(_earheight)))
                            _earheight = 1.2F;

                        // The index is written with byte.ToString, giving keys such as
                        // Szene.AudienceArea[0].P1.X that EncodeExtra reads back.
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P1.X", _p1x);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P1.Y", _p1y);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P2.X", _p2x);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P2.Y", _p2y);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].EarHeight", _earheight);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].EarHeightPreset", 2);
                    }
                }
                // The same float that chose the layout is stored as Position.Y.
                float _y = BitConverter.ToSingle(_data, 61);
                if ((float.IsInfinity(_y)) || (float.IsNaN(_y)))
                    _y = 0;
                // A bad Z falls back to 2, the same as the bw1_y start value.
                float _z = BitConverter.ToSingle(_data, 65);
                if ((float.IsInfinity(_z)) || (float.IsNaN(_z)))
                    _z = 2;
                float _v = BitConverter.ToSingle(_data, 69);
                if ((float.IsInfinity(_v)) || (float.IsNaN(_v)))
                    _v = 0;
                BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", _y);
                BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", _z);
                BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", _v);
                // The comment occupies bytes 73..123 (51 bytes, the same limit EncodeExtra
                // applies). It ends at the first 0xFF padding byte and is read as the UTF-8 that
                // EncodeExtra writes.
                List<byte> _commBytes = new List<byte>();
                for (int i = 73; i < 124; i++)
                {
                    if (_data[i] == 0xff)
                        break;
                    _commBytes.Add(_data[i]);
                }
                string _comm = Encoding.UTF8.GetString(_commBytes.ToArray());
                BeamWare1Properties.setValue("Szene.ProjectComment", _comm);
            }
            else
            {
                // 16-byte layout: areas carry no ear height, and the fixed fields start at byte
                // 49.
                if (_AudienceAreaCount > 0)
                {
                    BeamWare1Properties.setValue("Szene.AudienceAreas.Count", (int)_AudienceAreaCount);
                    // Area i occupies bytes 16*i+1 to 16*i+16; three areas fill bytes 1..48.
                    for (byte i = 0; i < _AudienceAreaCount; i++)
                    {
                        float _p1x = BitConverter.ToSingle(_data, i * 16 + 1);
                        if ((float.IsInfinity(_p1x)) || (float.IsNaN(_p1x)))
                            _p1x = 5;
                        float _p1y = BitConverter.ToSingle(_data, i * 16 + 5);
                        if ((float.IsInfinity(_p1y)) || (float.IsNaN(_p1y)))
                            _p1y = 0;
                        float _p2x = BitConverter.ToSingle(_data, i * 16 + 9);
                        if ((float.IsInfinity(_p2x)) || (float.IsNaN(_p2x)))
                            _p2x = 20;
                        float _p2y = BitConverter.ToSingle(_data, i * 16 + 13);
                        if ((float.IsInfinity(_p2y)) || (float.IsNaN(_p2y)))
                            _p2y = 0;
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P1.X", _p1x);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P1.Y", _p1y);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P2.X", _p2x);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].P2.Y", _p2y);
                        // Without a stored ear height each area takes
                        // LineArrayApplication.GlobalEarHeight.
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].EarHeight", LineArrayApplication.GlobalEarHeight);
                        BeamWare1Properties.setValue("Szene.AudienceArea[" + i.ToString() + "].EarHeightPreset", 2);
                    }
                }
                // Position.Y, Position.Z and CradleAngle sit at 49, 53 and 57 in this layout, with
                // the same NaN fallbacks as above.
                float _y = BitConverter.ToSingle(_data, 49);
                if ((float.IsInfinity(_y)) || (float.IsNaN(_y)))
                    _y = 0;
                float _z = BitConverter.ToSingle(_data, 53);
                if ((float.IsInfinity(_z)) || (float.IsNaN(_z)))
                    _z = 2;
                float _v = BitConverter.ToSingle(_data, 57);
                if ((float.IsInfinity(_v)) || (float.IsNaN(_v)))
                    _v = 0;
                BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", _y);
                BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", _z);
                BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", _v);
                string _comm = "";
                // Comment bytes run from 61 to 123, up to 63 characters, ending at the first 0xFF.
                // Convert.ToChar turns each byte into the char with the same code, so bytes above
                // 127 are not UTF-8 decoded here.
                for (int i = 61; i < 124; i++)
                {
                    if (_data[i] == 0xff)
                        break;
                    _comm += Convert.ToChar(_data[i]);
                }
                BeamWare1Properties.setValue("Szene.ProjectComment", _comm);
            }

            // Reading the Preeq data
            if (_data.Length > 128)
            {
                // Byte 128 holds the pre-EQ value count, followed by that many 4-byte floats and
                // then one area mask byte.
                int _preeqAreaCount = _data[128];
                // A count of 0 or 32 and above skips pre-EQ entirely and leaves the block's pre-EQ
                // keys unchanged.
                if (_preeqAreaCount < 32 && _preeqAreaCount != 0) // 32 max 
                {
                    float[] _preEqCurve = new float[_preeqAreaCount];
                    for (int i = 0; i < _preeqAreaCount; i++)
                    {
                        // Value i is read at 129 + 4*i; with a count of 3 the floats fill bytes
                        // 129..140.
                        _preEqCurve[i] = BitConverter.ToSingle(_data, 129 + 4 * i);
                    }
                    // PreeqAreas
                    byte _PreEQAreas = _data[129 + 4 * _preeqAreaCount];
                    // Only bits 0..2 are read, each giving area index 0, 1 or 2; a mask of 5
                    // yields areas 0 and 2.
                    List<int> _preeqareas = new List<int>();
                    if ((_PreEQAreas & 1) != 0)// 1
                        _preeqareas.Add(0);
                    if ((_PreEQAreas & 2) != 0)// 2
                        _preeqareas.Add(1);
                    if ((_PreEQAreas & 4) != 0)// 4
                        _preeqareas.Add(2);

                    // The counts are written before the entries, matching how the properties
                    // setter reads them.
                    BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ.Count", _preeqAreaCount);
                    for (int i = 0; i < _preeqAreaCount; i++)
                    {
                        BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ[" + i.ToString() + "]", _preEqCurve[i]);
                    }
                    BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas.Count", _preeqareas.Count);
                    for (int i = 0; i < _preeqareas.Count; i++)
                    {
                        BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas[" + i.ToString() + "]", _preeqareas[i]);
                    }



                }
            }
        }

        /// <summary>
        /// Copies type, ID, name, pose and lobes from online column data through the public
        /// setters, so the list row updates and events fire for each changed value.
        /// </summary>
        public void UpdateFromHardware(RHColumnData onlinedata)
        {
            // Type is set first so ArrayTypeBeamWare1Index below uses the new type when filtering
            // lobes.
            ArrayType = onlinedata.ArrayType;
            ID = onlinedata.ArrayID;
            Description = onlinedata.ArrayLabel;
            // We need to correct the xyz-positions since we previously used BW1-values for the positions
            X = onlinedata.X;
            Y = onlinedata.Y;
            Z = onlinedata.Z;
            H = onlinedata.H;
            V = onlinedata.V;
            R = onlinedata.R;
            // The lobe list is rebuilt rather than merged; lobes whose BeamCenter exceeds this
            // type's DCCReader.DCCCenters entry are dropped, and kept ones are cloned so the
            // online data keeps its own objects.
            lobes.Clear();
            for (int i = 0; i < onlinedata.lobes.Count; i++)
            {
                if (onlinedata.lobes[i].BeamCenter <= (DCCReader.DCCCenters[ArrayTypeBeamWare1Index]))
                {
                    lobes.Add( onlinedata.lobes[i].Clone());
                }
            }
            // Dropping the block makes the next BeamWare1Properties read rebuild it from the new
            // fields and lobes, losing audience areas stored only in the old block.
            beamware1properties = null;
            RaiseHardwareDataChanged("BeamWare1Properties");
        }

        /// <summary>
        /// Returns the live list, not a copy.
        /// </summary>
        public List<RHColumnDataLobe> Lobes
        {
            get
            {
                return lobes;
            }
        }

        /// <summary>
        /// Writes the array under basename-prefixed keys. ID and CanvasID go as strings, and
        /// reading BeamWare1Properties here builds the block if it is null and stamps the current
        /// ID into it.
        /// </summary>
        public void addProperties(ref SBProperties data, string basename)
        {
            data.setValue(basename + ".ArrayType", (int)ArrayType);
            data.setValue(basename + ".Description", Description);
            data.setValue(basename + ".Comment", Comment);
            data.setValue(basename + ".PosInBitmap.X", posInBitmap.X);
            data.setValue(basename + ".PosInBitmap.Y", posInBitmap.Y);
            data.setValue(basename + ".FocusPointInBitmap.X", focusPointInBitmap.X);
            data.setValue(basename + ".FocusPointInBitmap.Y", focusPointInBitmap.Y);
            data.setValue(basename + ".X", x);
            data.setValue(basename + ".Y", y);
            data.setValue(basename + ".Z", z);
            data.setValue(basename + ".H", h);
            data.setValue(basename + ".V", v);
            data.setValue(basename + ".R", r);
            data.setValue(basename + ".BW1_X", bw1_x);
            data.setValue(basename + ".BW1_Y", bw1_y);
            data.setValue(basename + ".BW1_V", bw1_v);
            data.setValue(basename + ".ID", ID.ToString());
            data.setValue(basename + ".CanvasID", CanvasID.ToString());
            // save the compiled beamware1 data
            data.setValue(basename + ".BeamWare1Properties", BeamWare1Properties.saveToString());
        }

        /// <summary>
        /// Restores what addProperties wrote. Each key's default is the current value, so missing
        /// keys leave fields unchanged.
        /// </summary>
        public void loadProperties(SBProperties data, string basename)
        {
            // Going through the setters updates the list row and raises change events as values
            // are restored.
            ArrayType = (RHArrayType)data.getValue(basename + ".ArrayType", (int)arrayType);
            Description = data.getValue(basename + ".Description", description);
            Comment = data.getValue(basename + ".Comment", comment);
            float posinbitmapx = data.getValue(basename + ".PosInBitmap.X", posInBitmap.X);
            float posinbitmapy = data.getValue(basename + ".PosInBitmap.Y", posInBitmap.Y);
            PosInBitmap = new System.Drawing.PointF(posinbitmapx, posinbitmapy);
            posinbitmapx = data.getValue(basename + ".FocusPointInBitmap.X", focusPointInBitmap.X);
            posinbitmapy = data.getValue(basename + ".FocusPointInBitmap.Y", focusPointInBitmap.Y);
            FocusPointInBitmap = new PointF(posinbitmapx, posinbitmapy);
            X = data.getValue(basename + ".X", x);
            Y = data.getValue(basename + ".Y", y);
            Z = data.getValue(basename + ".Z", z);
            H = data.getValue(basename + ".H", h);
            V = data.getValue(basename + ".V", v);
            R = data.getValue(basename + ".R", r);
            bw1_x = data.getValue(basename + ".BW1_X", bw1_x);
            bw1_y = data.getValue(basename + ".BW1_Y", bw1_y);
            bw1_v = data.getValue(basename + ".BW1_V", bw1_v);
            // CanvasID is read back as a number although addProperties wrote it as a string; the
            // SBProperties conversion is relied on here.
            canvasid = data.getValue(basename + ".CanvasID", canvasid);
            // uint.Parse needs a plain unsigned number; a malformed stored ID makes it throw.
            id = uint.Parse(data.getValue(basename + ".ID", id.ToString()));
            // The saved block is applied last and its setter overwrites name, comment, bw1 values,
            // pose, pre-EQ and lobes, so values inside the block take priority over the plain keys
            // above.
            string bw1props = data.getValue(basename + ".BeamWare1Properties", BeamWare1Properties.saveToString());
            SBProperties prop = new SBProperties();
            prop.loadFromString(bw1props);
            // A freshly created SBProperties is never the cached reference, so the setter always
            // applies it.
            BeamWare1Properties = prop;
        }

        /// <summary>
        /// True as soon as one assigned column is online; an array with zero column slots
        /// (Undefined type) gives false.
        /// </summary>
        public bool HasColumnOnline
        {
            get
            {
                RHColumn[] columns = getColumns();
                for (int i = 0; i < columns.Length; i++)
                    if (columns[i] != null && columns[i].IsOnline)
                        return true;
                return false;
            }
        }

        /// <summary>
        /// False when any slot is empty or offline; with zero slots the loop does nothing and the
        /// result is true.
        /// </summary>
        public bool HasAllColumnsOnline
        {
            get
            {
                RHColumn[] columns = getColumns();
                for (int i = 0; i < columns.Length; i++)
                    if (columns[i] == null || (!columns[i].IsOnline))
                        return false;
                return true;
            }
        }

        /// <summary>
        /// True only when every slot from 1 to the type's column count has a column.
        /// </summary>
        public bool HasAllColumnsAssigned
        {
            get
            {
                RHColumn[] columns = getColumns();

                for (int i = 0; i < columns.Length; i++)
                    if (columns[i] == null)
                        return false;
                return true;
            }
        }

        /// <summary>
        /// Needs all columns online and each one IsUpToDate.
        /// </summary>
        public bool IsSynchronized
        {
            get
            {
                if (!HasAllColumnsOnline)
                    return false;
                RHColumn[] columns = getColumns();
                for (int i = 0; i < columns.Length; i++)
                    if (columns[i] == null || !columns[i].IsUpToDate)
                    {
                        return false;
                    }
                return true;
            }
        }

        /// <summary>
        /// The setter only stores the value; nothing is raised and the list row is not refreshed.
        /// </summary>
        public int CanvasID
        {
            get
            {
                return this.canvasid;
            }
            set
            {
                if (this.canvasid != value)
                {
                    this.canvasid = value;
                }
            }
        }

        /// <summary>
        /// Label for list column 11. The getter also clears canvasid to -1 while any slot is empty,
        /// so a partly assigned array loses its canvas slot.
        /// </summary>
        public string CanvasArray
        {
            get
            {
                if (!HasAllColumnsAssigned)
                    this.canvasid = -1;
                // Slots 0..7 become quoted one-based labels: CanvasID 2 returns the text "array 3"
                // wrapped in double quotes; other values return an empty string.
                if (this.CanvasID >= 0 && this.CanvasID <= 7)
                {
                    return "\"array " + (this.CanvasID + 1) + "\"";
                }
                else
                    return "";
            }
        }

        /// <summary>
        /// Lazily builds the block from the fields; the setter takes a whole block and copies it
        /// back into fields and lobes.
        /// </summary>
        public SBProperties BeamWare1Properties
        {
            get
            {
                if (beamware1properties == null)
                {
                    beamware1properties = new SBProperties();
                    // Title and comment mirror description and comment as they are when the block
                    // is built; later edits to those fields do not reach an existing block.
                    beamware1properties.setValue("Szene.ProjectTitle", description);
                    beamware1properties.setValue("Szene.ProjectComment", comment);
                    beamware1properties.setValue("Szene.LineArrays.Count", "1");
                    // The fixing object and box identifiers come from the type's
                    // DCCReader.DCCLabels entry; getIndexFromBW1FixingObject reverses the "frame"
                    // prefix.
                    beamware1properties.setValue("Szene.LineArrays[0].FixingObject.Identifier", "frame" + DCCReader.DCCLabels[ArrayTypeBeamWare1Index]);
                    beamware1properties.setValue("Szene.LineArrays[0].CradleAngle", bw1_v);
                    // bw1_x is stored as Position.Y and bw1_y as Position.Z; the setter reads them
                    // back with the same mapping.
                    beamware1properties.setValue("Szene.LineArrays[0].Position.Y", bw1_x);
                    beamware1properties.setValue("Szene.LineArrays[0].Position.Z", bw1_y);

                    // The pose goes under Real.* keys, separate from the Position.* values above.
                    beamware1properties.setValue("Szene.LineArrays[0].Real.X", x);
                    beamware1properties.setValue("Szene.LineArrays[0].Real.Y", y);
                    beamware1properties.setValue("Szene.LineArrays[0].Real.Z", z);
                    beamware1properties.setValue("Szene.LineArrays[0].Real.H", h);
                    beamware1properties.setValue("Szene.LineArrays[0].Real.V", v);
                    beamware1properties.setValue("Szene.LineArrays[0].Real.R", r);

                    // for third material with preeq beamware1 legacy
                    beamware1properties.setValue("Szene.LineArrays[0].PreEQAreas.Count", PreEQAreas.Count);
                    // Area indexes are stored as a count followed by one key per index, in list
                    // order.
                    for (int i = 0; i < PreEQAreas.Count; i++)
                    {
                        beamware1properties.setValue("Szene.LineArrays[0].PreEQAreas[" + i + "]", PreEQAreas[i]);
                    }

                    // for third material with preeq beamware1 legacy
                    int preeqcount = (preeq == null) ? 0 : preeq.Length;
                    // A null preeq writes a count of 0 and no entries.
                    beamware1properties.setValue("Szene.LineArrays[0].PreEQ.Count", preeqcount);
                    for (int i = 0; i < preeqcount; i++)
                    {
                        beamware1properties.setValue("Szene.LineArrays[0].PreEQ[" + i + "]", preeq[i]);
                    }


                    beamware1properties.setValue("Szene.LineArrays[0].BoxCount", "1");
                    beamware1properties.setValue("Szene.LineArrays[0].Box[0].BoxType.Identifier", "box" + DCCReader.DCCLabels[ArrayTypeBeamWare1Index]);
                    beamware1properties.setValue("Szene.LineArrays[0].Box[0].Attenuation", "0");
                    beamware1properties.setValue("Szene.LineArrays[0].Connector[0].ActiveAngle", "0");
                    beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.LobeCount", lobes.Count.ToString());
                    // One key group per lobe, indexed from 0; the setter reads them back by the
                    // same indexes.
                    for (int i = 0; i < lobes.Count; i++)
                    {
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].RelativeLevel", lobes[i].RelativeLevel);
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].SelectedCenter", lobes[i].BeamCenter);
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].IsDegrees", lobes[i].IsAngleControlled ? 1 : 0);
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].Degrees", lobes[i].Degrees);
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].FocalPoint.X", lobes[i].FocalPointX);
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].FocalPoint.Y", lobes[i].FocalPointY);
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].LobeSize", lobes[i].LobeSize);
                        // An empty lobe colour stores the default for that index;
                        // DefaultFocalPointColor has sixteen entries, so a seventeenth lobe would
                        // index past its end.
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].FocalPointColor", lobes[i].FocalPointColor.IsEmpty ? DefaultFocalPointColor[i].ToArgb() : lobes[i].FocalPointColor.ToArgb());
                        beamware1properties.setValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].HighPassFrequencyIndex", lobes[i].HighPassFrequencyIndex);
                    }
                    // A rebuilt block holds exactly one audience area from (5,0) to (20,0) at the
                    // global ear height.
                    beamware1properties.setValue("Szene.AudienceAreas.Count", "1");
                    beamware1properties.setValue("Szene.AudienceArea[0].EarHeight", LineArrayApplication.GlobalEarHeight);
                    beamware1properties.setValue("Szene.AudienceArea[0].EarHeightPreset", 2);
                    beamware1properties.setValue("Szene.AudienceArea[0].Identifier", "Audience Area 1");
                    beamware1properties.setValue("Szene.AudienceArea[0].P1.X", "5");
                    beamware1properties.setValue("Szene.AudienceArea[0].P1.Y", "0");
                    beamware1properties.setValue("Szene.AudienceArea[0].P2.X", "20");
                    beamware1properties.setValue("Szene.AudienceArea[0].P2.Y", "0");
                    beamware1properties.setValue("Szene.AirPressure", "100000");
                    beamware1properties.setValue("Szene.Temperature", "20");
                    beamware1properties.setValue("Szene.Humidity", "50");
                    beamware1properties.setValue("RHBeamwareProjectVersion", "3");


                    
                }
                // The ID is stamped on every read, so a changed ID reaches an existing block; any
                // exception from setValue is swallowed.
                try
                {
                    beamware1properties.setValue("Szene.BeamWare2ArrayID", id.ToString());
                }
                catch
                {
                }
                return beamware1properties;
            }
            set
            {
                // Assigning the block already cached does nothing, which is why writes through the
                // getter never re-run this code.
                if (beamware1properties != value)
                {
                    beamware1properties = value;
                    // Name and comment go through their setters, so the list row and group header
                    // update and events fire.
                    Description = beamware1properties.getValue("Szene.ProjectTitle", description);
                    Comment = beamware1properties.getValue("Szene.ProjectComment", comment);
                    bw1_x = beamware1properties.getValue("Szene.LineArrays[0].Position.Y", bw1_x);
                    bw1_y = beamware1properties.getValue("Szene.LineArrays[0].Position.Z", bw1_y);
                    bw1_v = beamware1properties.getValue("Szene.LineArrays[0].CradleAngle", bw1_v);

                    // The pose is written to the fields directly, so no list refresh or events
                    // come from these six values.
                    x = beamware1properties.getValue("Szene.LineArrays[0].Real.X", x);
                    y = beamware1properties.getValue("Szene.LineArrays[0].Real.Y", y);
                    z = beamware1properties.getValue("Szene.LineArrays[0].Real.Z", z);
                    h = beamware1properties.getValue("Szene.LineArrays[0].Real.H", h);
                    v = beamware1properties.getValue("Szene.LineArrays[0].Real.V", v);
                    r = beamware1properties.getValue("Szene.LineArrays[0].Real.R", r);

                    // Pre-EQ areas and values are replaced, not merged; missing counts give an
                    // empty list and an empty array, not null.
                    PreEQAreas.Clear();
                    int _preeqarea_count = beamware1properties.getValue("Szene.LineArrays[0].PreEQAreas.Count", 0);
                    for (int i = 0; i < _preeqarea_count; i++)
                    {
                        PreEQAreas.Add(beamware1properties.getValue("Szene.LineArrays[0].PreEQAreas[" + i + "]", 0));
                    }

                    int _preeqcount = beamware1properties.getValue("Szene.LineArrays[0].PreEQ.Count", 0);
                    preeq = new float[_preeqcount];
                    for (int i = 0; i < _preeqcount; i++)
                    {
                        preeq[i] = beamware1properties.getValue("Szene.LineArrays[0].PreEQ[" + i +"]",0f);
                    }
                    lobes.Clear();
                    // The lobe count is stored as text, so it is parsed with int.Parse; each
                    // missing lobe key uses the default shown with it.
                    int _count = int.Parse(beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.LobeCount", "0"));
                    for (int i = 0; i < _count; i++)
                    {
                        RHColumnDataLobe _lobe = new RHColumnDataLobe();
                        _lobe.LobeSize = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].LobeSize", 25);
                        _lobe.BeamCenter = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].SelectedCenter", 5);
                        _lobe.IsAngleControlled = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].IsDegrees", 1) == 1;
                        _lobe.Degrees = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].Degrees", 0f);
                        _lobe.RelativeLevel = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].RelativeLevel", 0f);
                        _lobe.FocalPointX = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].FocalPoint.X", 10f);
                        _lobe.FocalPointY = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].FocalPoint.Y", 5f);
                        // A missing colour takes DefaultFocalPointColor for that index, so sixteen
                        // is the most lobes this path can read.
                        _lobe.FocalPointColor = System.Drawing.Color.FromArgb(beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].FocalPointColor", DefaultFocalPointColor[i].ToArgb()));
                        _lobe.HighPassFrequencyIndex = beamware1properties.getValue("Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].HighPassFrequencyIndex", -1);
                        lobes.Add(_lobe);
                    }
                    // One HardwareDataChanged call for the whole block, after all fields and lobes
                    // are set.
                    RaiseHardwareDataChanged("BeamWare1Properties");
                }
            }
        }

        /// <summary>
        /// The setter refreshes type column 1 and the group header, but does not clear the cached
        /// layout icon or the block.
        /// </summary>
        public RHArrayType ArrayType
        {
            get
            {
                return arrayType;
            }
            set
            {
                if (arrayType != value)
                {
                    arrayType = value;
                    // Sub-item 1 is the type column created second in ListOfArrayItem.
                    ListOfArrayItem.SubItems[1].Text = ArrayTypeStr;
                    ColumnGroup.Header = DescriptionWithType;
                    RaiseSBPropertyChangedEvent("ArrayType");
                }
            }
        }

        /// <summary>
        /// Builds the image list key from the type name without "Live", an underscore, and one
        /// letter per column slot.
        /// </summary>
        public string MyImageKey
        {
            get
            {
                string basename = "";
                basename += arrayType.ToString().Replace("Live", "");
                basename += "_";
                RHColumn[] columns = getColumns();
                // Slots are listed from last to first: N for empty or offline, S for up to date, O
                // otherwise. An ICLive16 whose slot 1 is synchronized and slot 2 empty gives
                // "IC16_NS".
                for (int i = columns.Length - 1; i >= 0; i--)
                    if (columns[i] == null || !columns[i].IsOnline)
                        basename += "N";
                    else if (columns[i].IsUpToDate)
                        basename += "S";
                    else
                        basename += "O";

                return basename;
            }
        }

        public string ArrayTypeStr
        {
            get
            {
                // Deprecated and undefined types still get a label; any value not listed shows
                // "undef.".
                switch (arrayType)
                {
                    case RHArrayType.IC8:
                        return "IC8";
                    case RHArrayType.IC16:
                        return "IC16";
                    case RHArrayType.IC24:
                        return "IC24";
                    case RHArrayType.IC32:
                        return "IC32";
                    case RHArrayType.IC168:
                        return "IC16/8";
                    case RHArrayType.IC3216:
                        return "IC32/16";
                    // Advances types from here
                    case RHArrayType.ICLive8:
                        return "ICLive8";
                    case RHArrayType.ICLive16:
                        return "ICLive16";
                    case RHArrayType.ICLive24:
                        return "ICLive24";
                    case RHArrayType.ICLLM8:
                        return "ICLLM8";
                    case RHArrayType.ICLiveHybrid16:
                        return "ICLiveHybrid16";
                    case RHArrayType.ICLiveHybrid24:
                        return "ICLiveHybrid24";
                    case RHArrayType.ICSquared8:
                        return "ICSquared8";
                    case RHArrayType.ICSquared16:
                        return "ICSquared16";
                    case RHArrayType.ICSquared24:
                        return "ICSquared24";
                    case RHArrayType.ICSquared32:
                        return "ICSquared32";
                    case RHArrayType.ICSquared40:
                        return "ICSquared40";
                    case RHArrayType.ICSquared48:
                        return "ICSquared48";
                    case RHArrayType.ICSquared64:
                        return "ICSquared64";
                    case RHArrayType.ICSquared80:
                        return "ICSquared80";
                    case RHArrayType.ICSquared96:
                        return "ICSquared96";
                    // Deprecated
                    case RHArrayType.IC48:
                        return "IC48";
                    case RHArrayType.IC64:
                        return "IC64";
                    default:
                        return "undef.";
                }
            }
        }

        /// <summary>
        /// IC168 and IC3216 use IC168 columns; every other type, Undefined included, reports IC8.
        /// </summary>
        public RHColumnType ColumnType
        {
            get
            {
                if (ArrayType == RHArrayType.IC168 || ArrayType == RHArrayType.IC3216)
                    return RHColumnType.IC168;
                else
                    return RHColumnType.IC8;
            }
        }

        /// <summary>
        /// Builds a slot array sized by getColumnCount and fills it from the project's columns
        /// whose Array is this instance; slots without a column stay null.
        /// </summary>
        public RHColumn[] getColumns()
        {
            RHColumn[] columns = new RHColumn[getColumnCount(ArrayType)];
            for (int i = 0; i < myProject.ColumnCount; i++)
            {
                RHColumn col = myProject.getColumn(i);
                if (col.Array == this)
                {
                    try
                    {
                        // PosInArray is one-based; positions outside 1..length make the index
                        // throw and the exception is swallowed, so that column is left out. Two
                        // columns with the same position leave the later one in the slot.
                        columns[col.PosInArray - 1] = col;
                    }
                    catch
                    {

                    }
                }
            }
            return columns;
        }

        /// <summary>
        /// Returns the COM port of the first assigned column, in slot order, whose COMPort is not
        /// empty; an empty string when none has one.
        /// </summary>
        public string GetCOMPort()
        {
            RHColumn[] columns = getColumns();
            for (int i = 0; i < columns.Length; i++)
            {
                if (columns[i] != null && columns[i].COMPort != "")
                    return columns[i].COMPort;
            }
            return "";
        }

        /// <summary>
        /// Index into the DCCReader tables for this type. The numbers are not contiguous: 10..13
        /// have no case here. Undefined gives 0, the IC8 entry.
        /// </summary>
        public int ArrayTypeBeamWare1Index
        {
            get
            {
                switch (arrayType)
                {
                    case RHArrayType.IC8:
                        return 0;
                    case RHArrayType.IC16:
                        return 1;
                    case RHArrayType.IC24:
                        return 2;
                    case RHArrayType.IC32:
                        return 3;
                    case RHArrayType.IC168:
                        return 4;
                    case RHArrayType.IC3216:
                        return 5;

                    case RHArrayType.ICLive8:
                        return 6;
                    case RHArrayType.ICLive16:
                        return 7;
                    case RHArrayType.ICLLM8:
                        return 8;
                    case RHArrayType.ICLiveHybrid16:
                        return 9;
                    // after ic48/ic64
                    case RHArrayType.ICSquared8:
                        return 14;
                    case RHArrayType.ICSquared16:
                        return 15;
                    case RHArrayType.ICSquared24:
                        return 16;
                    case RHArrayType.ICSquared32:
                        return 17;
                    case RHArrayType.ICSquared40:
                        return 18;
                    case RHArrayType.ICSquared48:
                        return 19;
                    case RHArrayType.ICLiveHybrid24:
                        return 20;
                    case RHArrayType.ICLive24:
                        return 21;
                    case RHArrayType.ICSquared64:
                        return 22;
                    case RHArrayType.ICSquared80:
                        return 23;
                    case RHArrayType.ICSquared96:
                        return 24;
                    case RHArrayType.IC48:
                        return 25;
                    case RHArrayType.IC64:
                        return 26;

                    // Undefined is treated as IC8, as getIndexFromBW1FixingObject does.
                    default:
                        return 0;
                }
            }
        }

        /// <summary>
        /// Only indexes 0..7 map back to a type; every other index, including the ICSquared range,
        /// gives Undefined.
        /// </summary>
        public static RHArrayType getIndexFromBW1Index(int bw1index)
        {
            switch (bw1index)
            {
                case 0:
                    return RHArrayType.IC8;
                case 1:
                    return RHArrayType.IC16;
                case 2:
                    return RHArrayType.IC24;
                case 3:
                    return RHArrayType.IC32;
                case 4:
                    return RHArrayType.IC168;
                case 5:
                    return RHArrayType.IC3216;
                case 6:
                    return RHArrayType.ICLive8;
                case 7:
                    return RHArrayType.ICLive16;
                default:
                    return RHArrayType.Undefined;
            }
        }

        /// <summary>
        /// Matches the identifier against "frame" plus each DCCReader label. A match past index 7
        /// returns Undefined through getIndexFromBW1Index, while no match at all returns IC8.
        /// </summary>
        public static RHArrayType getIndexFromBW1FixingObject(string fixingObjectIdentifier)
        {
            for (int i = 0; i < DCCReader.DCCLabels.Length; i++)
            {
                if (fixingObjectIdentifier == "frame" + DCCReader.DCCLabels[i])
                    return getIndexFromBW1Index(i);
            }
            return RHArrayType.IC8;
        }

        /// <summary>
        /// The setter raises only HardwareDataChanged; the block picks up the new ID on its next
        /// read.
        /// </summary>
        public uint ID
        {
            get
            {
                return id;
            }
            set
            {
                if (id != value)
                {
                    id = value;
                    // changing arrayid will make it out of sync
                    RaiseHardwareDataChanged("ArrayID");
                }
            }
        }

        /// <summary>
        /// Sets the ID without raising HardwareDataChanged and re-registers each column at its
        /// one-based slot. Every slot must hold a column, since a null slot throws
        /// NullReferenceException.
        /// </summary>
        public void setArrayID(uint newID)
        {
            RHColumn[] columns = getColumns();
            id = newID;
            for (int i = 0; i < columns.Length; i++)
            {
                columns[i].SetArrayAndPosition(this, i + 1);
            }
        }

        /// <summary>
        /// Creates the list row on first access with sub-items in a fixed order: 0 name, 1 type, 2
        /// status, 3 lobe count, 4 pre-EQ, 5..7 X, Y, Z, 8..10 H, V, R, 11 canvas, 12 comment.
        /// Setters and UpdateListOfArrayItem rely on these positions.
        /// </summary>
        public ListViewItem ListOfArrayItem
        {
            get
            {
                if (listOfArrayItem == null)
                {
                    listOfArrayItem = new ListViewItem(Description);
                    listOfArrayItem.Tag = this;
                    // The type sub-item carries the numeric type as Tag.
                    ListViewItem.ListViewSubItem it = new ListViewItem.ListViewSubItem(listOfArrayItem, ArrayTypeStr);
                    it.Tag = (int)arrayType;
                    listOfArrayItem.SubItems.Add(it);
                    listOfArrayItem.SubItems.Add(Status);
                    listOfArrayItem.SubItems.Add(Lobes.Count.ToString());
                    listOfArrayItem.SubItems.Add(PreEQAreas.Count > 0 ? "yes" : "no");
                    // Lengths are converted by BeamWare1.SBTools.ConvertLength before formatting;
                    // angles are shown as stored, with one decimal.
                    listOfArrayItem.SubItems.Add(String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(X)));
                    listOfArrayItem.SubItems.Add(String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(Y)));
                    listOfArrayItem.SubItems.Add(String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(Z)));
                    listOfArrayItem.SubItems.Add(String.Format("{0:F1}", H));
                    listOfArrayItem.SubItems.Add(String.Format("{0:F1}", V));
                    listOfArrayItem.SubItems.Add(String.Format("{0:F1}", R));
                    listOfArrayItem.SubItems.Add(CanvasArray);
                    listOfArrayItem.SubItems.Add(CommentWithoutLineBreak);
                    listOfArrayItem.ImageKey = MyImageKey;
                }
                return listOfArrayItem;
            }
        }

        /// <summary>
        /// Rewrites sub-items 2..12 and the image key from current values; the name and type cells
        /// are kept up to date by their setters instead.
        /// </summary>
        public void UpdateListOfArrayItem()
        {
            ListViewItem e = ListOfArrayItem;
            // Starts at 2 and must follow the sub-item order built in ListOfArrayItem.
            int c = 2;
            e.SubItems[c++].Text = Status;
            e.SubItems[c++].Text = Lobes.Count.ToString();
            e.SubItems[c++].Text = PreEQAreas.Count > 0 ? "yes" : "no";
            e.SubItems[c++].Text = String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(X));
            e.SubItems[c++].Text = String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(Y));
            e.SubItems[c++].Text = String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(Z));
            e.SubItems[c++].Text = String.Format("{0:F1}", H);
            e.SubItems[c++].Text = String.Format("{0:F1}", V);
            e.SubItems[c++].Text = String.Format("{0:F1}", R);
            e.SubItems[c++].Text = CanvasArray;
            e.SubItems[c++].Text = CommentWithoutLineBreak;
            e.ImageKey = MyImageKey;
        }

        /// <summary>
        /// Group header created on first access; Description and ArrayType setters keep it in sync.
        /// </summary>
        public ListViewGroup ColumnGroup
        {
            get
            {
                if (columnGroup == null)
                {
                    columnGroup = new ListViewGroup(DescriptionWithType);
                }
                return columnGroup;
            }
        }

        /// <summary>
        /// A changed name updates the row text and group header and raises both HardwareDataChanged
        /// and SBPropertyChangedEvent.
        /// </summary>
        public string Description
        {
            get
            {
                return description;
            }
            set
            {
                if (description != value)
                {
                    description = value;
                    ListOfArrayItem.Text = description;
                    ColumnGroup.Header = DescriptionWithType;
                    RaiseHardwareDataChanged("Description");
                    RaiseSBPropertyChangedEvent("Description");
                }
            }
        }

        /// <summary>
        /// Comment changes raise only SBPropertyChangedEvent; the list row is refreshed only by
        /// UpdateListOfArrayItem.
        /// </summary>
        public string Comment
        {
            get
            {
                return comment;
            }
            set
            {
                if (comment != value)
                {
                    comment = value;
                    RaiseSBPropertyChangedEvent("Comment");
                }
            }
        }

        /// <summary>
        /// Null gives an empty string; only whole Environment.NewLine sequences are removed, so
        /// other line break characters stay.
        /// </summary>
        public string CommentWithoutLineBreak
        {
            get
            {
                if (comment == null)
                {
                    return "";
                }
                return comment.Replace(System.Environment.NewLine, "");
            }
        }

        public override string ToString()
        {
            return DescriptionWithType;
        }

        /// <summary>
        /// Name plus type label, such as "new Array (IC16)"; used for the group header and
        /// ToString.
        /// </summary>
        public string DescriptionWithType
        {
            get
            {
                return description + " (" + ArrayTypeStr + ")";
            }
        }

        /// <summary>
        /// An empty slot returns "incomplete" at once. Otherwise up-to-date is checked before
        /// online, so all columns IsUpToDate gives "synchronized" even if one is offline; an array
        /// with no slots also gives "synchronized".
        /// </summary>
        public string Status
        {
            get
            {
                RHColumn[] columns = getColumns();
                bool online = true;
                bool uptodate = true;
                for (int i = 0; i < columns.Length; i++)
                {
                    if (columns[i] == null)
                        return "incomplete";
                    if (!columns[i].IsOnline)
                        online = false;
                    if (!columns[i].IsUpToDate)
                        uptodate = false;
                }
                if (uptodate)
                    return "synchronized";
                else if (online)
                    return "not synchronized";
                else
                    return "offline";
            }
        }

        /// <summary>
        /// Does nothing unless some column is online; then computes one impulse response set and
        /// lets each assigned column take its part.
        /// </summary>
        public void CalculateCurrentTestFIR()
        {
            if (HasColumnOnline)
            {
                // PreEQ may be null here when no block has been assigned yet.
                float[,] fir = RHCommunicationBase.getImpResponse( lobes, ArrayTypeBeamWare1Index, PreEQ);
                RHColumn[] columns = getColumns();
                for (int i = 0; i < columns.Length; i++)
                {
                    if (columns[i] != null)
                    {
                        columns[i].ExtractCurrentTestFIR(fir);
                    }
                }
            }
        }


        /// <summary>
        /// Created on first use, so callers never see null.
        /// </summary>
        public List<int> PreEQAreas
        {
            get
            {
                if (preEQAreas == null)
                {
                    preEQAreas = new List<int>();
                }
                return preEQAreas;
            }

        }

        /// <summary>
        /// May be null until a properties block is assigned.
        /// </summary>
        public float[] PreEQ
        {
            get
            {
                return preeq;
            }
        }

        /// <summary>
        /// Passes the property name and this array to the subscribers, if any.
        /// </summary>
        public void RaiseSBPropertyChangedEvent(string property)
        {
            if (SBPropertyChangedEvent != null)
            {
                SBPropertyChangedEvent(property, this);
            }
        }

        /// <summary>
        /// Same pattern for the HardwareDataChanged delegate.
        /// </summary>
        public void RaiseHardwareDataChanged(string property)
        {
            if (HardwareDataChanged != null)
            {
                HardwareDataChanged(property, this);
            }
        }

        /// <summary>
        /// Draws the icon once and caches it; an Undefined type gives null. When the list row is
        /// selected, a new framed copy is returned on each call.
        /// </summary>
        public Bitmap LayoutIcon
        {
            get
            {
                if (ArrayType == RHArrayType.Undefined)
                    return null;
                if (layoutIcon == null)
                {
                    // The fixed sizes equal the default formula 3 + 7 * columns: 10, 17, 24 and 31
                    // pixels for one to four columns.
                    switch (arrayType)
                    {
                        case RHArrayType.IC8:
                        case RHArrayType.ICLive8:
                            layoutIcon = new Bitmap(13, 10);
                            break;
                        case RHArrayType.IC168:
                        case RHArrayType.IC16:
                        case RHArrayType.ICLive16:
                            layoutIcon = new Bitmap(13, 17);
                            break;
                        case RHArrayType.IC24:
                            layoutIcon = new Bitmap(13, 24);
                            break;
                        case RHArrayType.IC3216:
                        case RHArrayType.IC32:
                            layoutIcon = new Bitmap(13, 31);
                            break;
                        default:
                            // For example ICSquared48 has six columns and gets a 13 x 45 bitmap.
                            layoutIcon = new Bitmap(13, 3 + 7 * getColumnCount(arrayType));
                            break;
                    }
                    Graphics g = Graphics.FromImage(layoutIcon);
                    g.FillRectangle(Brushes.LightGray, 0, 0, layoutIcon.Width, layoutIcon.Height);
                    g.DrawLine(Pens.Black, 0, 0, layoutIcon.Width - 1, 0);
                    g.DrawLine(Pens.Black, layoutIcon.Width - 1, 0, layoutIcon.Width - 1, layoutIcon.Height - 1);
                    g.DrawLine(Pens.Black, 0, 0, 0, layoutIcon.Height - 1);
                    g.DrawLine(Pens.Black, 0, layoutIcon.Height - 1, layoutIcon.Width - 1, layoutIcon.Height - 1);
                    RHColumn[] columns = getColumns();
                    // Each slot gets an equal strip; with height 17 and two columns, cheight is 7,
                    // giving strips at y 2 and 9, each 6 pixels tall.
                    int cheight = (layoutIcon.Height - 3) / columns.Length;
                    for (int i = 0; i < columns.Length; i++)
                    {
                        // Drawn from the last slot down to the first, the same order MyImageKey
                        // uses.
                        int position = columns.Length - i - 1;
                        // Offline colour by default; online columns get the synchronized or
                        // outdated colour from RHProject.
                        Brush b = new SolidBrush(RHProject.ColorOffline);
                        if (columns[position] != null && columns[position].IsOnline)
                        {
                            if (columns[position].IsUpToDate)
                                b = new SolidBrush(RHProject.ColorSynchonized);
                            else
                                b = new SolidBrush(RHProject.ColorOutdated);
                        }
                        Rectangle r = new Rectangle(2, 2 + cheight * i, 9, cheight - 1);
                        g.FillRectangle(b, r);
                        // An empty slot gets a white inner rectangle, inset 2 pixels on each side.
                        if (columns[position] == null)
                        {
                            r.Width -= 4;
                            r.X += 2;
                            r.Height -= 4;
                            r.Y += 2;
                            g.FillRectangle(Brushes.White, r);
                        }
                    }
                }
                // The selected copy is 4 pixels larger with a black frame and the cached icon
                // drawn at (2,2).
                if (ListOfArrayItem.Selected)
                {
                    Bitmap selectedicon = new Bitmap(layoutIcon.Width + 4, layoutIcon.Height + 4);
                    Graphics g2 = Graphics.FromImage(selectedicon);
                    g2.DrawRectangle(Pens.Black, 0, 0, selectedicon.Width - 1, selectedicon.Height - 1);
                    g2.DrawImageUnscaled(layoutIcon, 2, 2);
                    return selectedicon;
                }
                else
                {
                    return layoutIcon;
                }
            }
            // Setting null makes the next read redraw the icon from current column states.
            set
            {
                layoutIcon = value;
            }
        }

        /// <summary>
        /// Changes raise SBPropertyChangedEvent only; the hardware delegate is not told.
        /// </summary>
        public System.Drawing.PointF PosInBitmap
        {
            get
            {
                return posInBitmap;
            }
            set
            {
                if (posInBitmap != value)
                {
                    posInBitmap = value;
                    RaiseSBPropertyChangedEvent("PosInBitmap");
                }
            }
        }

        /// <summary>
        /// When the stored offset is empty, a default is computed on each read and not stored: a
        /// vector of PixelStdOpeningAngle pixels pointing from the icon towards the layout bitmap
        /// centre.
        /// </summary>
        public System.Drawing.PointF FocusPointInBitmap
        {
            get
            {
                if (focusPointInBitmap.IsEmpty)
                {
                    try
                    {
                        RectangleF r = myProject.LayoutBitmapBounds;
                        // Bounds 0,0,1000 x 500 give 100 pixels and a centre of (500,250); an icon
                        // at (500,50) is 200 pixels away, so the vector is (0,100).
                        PixelStdOpeningAngle = (int)(0.2 * Math.Min(r.Width, r.Height));
                        PointF center = new PointF(r.Left + 0.5f * r.Width, r.Top + 0.5f * r.Height);
                        PointF fpoint = new PointF(PixelStdOpeningAngle, 0);
                        // An icon exactly at the centre keeps the vector (PixelStdOpeningAngle,
                        // 0), which also avoids dividing by a zero distance.
                        if (!center.Equals(PosInBitmap))
                        {
                            float dist = (float)Math.Sqrt((center.X - PosInBitmap.X) * (center.X - PosInBitmap.X) + (center.Y - PosInBitmap.Y) * (center.Y - PosInBitmap.Y));
                            fpoint.X = (center.X - PosInBitmap.X) * PixelStdOpeningAngle / dist;
                            fpoint.Y = (center.Y - PosInBitmap.Y) * PixelStdOpeningAngle / dist;
                        }
                        return fpoint;
                    }
                    catch
                    {
                        // Any exception while reading the layout bounds returns the stored empty
                        // offset.
                        return focusPointInBitmap;
                    }
                }
                else
                {
                    return focusPointInBitmap;
                }

            }
            // Storing (0,0) switches the getter back to the computed default.
            set
            {
                if (focusPointInBitmap != value)
                {
                    focusPointInBitmap = value;
                    RaiseSBPropertyChangedEvent("FocusPointInBitmap");
                }
            }
        }

        /// <summary>
        /// Fixed at 130 for every array type.
        /// </summary>
        public float OpeningAngle
        {
            get
            {
                return 130;
            }
        }

        /// <summary>
        /// The setter updates list cell 5 with the converted length and raises both change
        /// notifications; Y and Z do the same for cells 6 and 7.
        /// </summary>
        public float X
        {
            get
            {
                return x;
            }
            set
            {
                if (x != value)
                {
                    x = value;
                    ListOfArrayItem.SubItems[5].Text = String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(x));
                    RaiseHardwareDataChanged("X");
                    RaiseSBPropertyChangedEvent("X");
                }
            }
        }

        public float Y
        {
            get
            {
                return y;
            }
            set
            {
                if (y != value)
                {
                    y = value;
                    ListOfArrayItem.SubItems[6].Text = String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(y));
                    RaiseHardwareDataChanged("Y");
                    RaiseSBPropertyChangedEvent("Y");
                }
            }
        }

        public float Z
        {
            get
            {
                return z;
            }
            set
            {
                if (z != value)
                {
                    z = value;
                    ListOfArrayItem.SubItems[7].Text = String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(z));
                    RaiseHardwareDataChanged("Z");
                    RaiseSBPropertyChangedEvent("Z");
                }
            }
        }

        /// <summary>
        /// H, V and R raise both notifications but leave their list cells to UpdateListOfArrayItem.
        /// </summary>
        public float H
        {
            get
            {
                return h;
            }
            set
            {
                if (h != value)
                {
                    h = value;
                    RaiseHardwareDataChanged("H");
                    RaiseSBPropertyChangedEvent("H");
                }
            }
        }

        public float V
        {
            get
            {
                return v;
            }
            set
            {
                if (v != value)
                {
                    v = value;
                    RaiseHardwareDataChanged("V");
                    RaiseSBPropertyChangedEvent("V");
                }
            }
        }

        public float R
        {
            get
            {
                return r;
            }
            set
            {
                if (r != value)
                {
                    r = value;
                    RaiseHardwareDataChanged("R");
                    RaiseSBPropertyChangedEvent("R");
                }
            }
        }

        /// <summary>
        /// Number of column slots per type; Undefined and unlisted types give 0, which makes
        /// getColumns return an empty array.
        /// </summary>
        public static int getColumnCount(RHArrayType type)
        {
            switch (type)
            {
                case RHArrayType.IC8:
                    return 1;
                case RHArrayType.IC16:
                    return 2;
                case RHArrayType.IC24:
                    return 3;
                case RHArrayType.IC32:
                    return 4;
                case RHArrayType.IC168:
                    return 1;
                case RHArrayType.IC3216:
                    return 2;

                case RHArrayType.ICLive8:
                    return 1;
                case RHArrayType.ICLive16:
                    return 2;
                case RHArrayType.ICLLM8:
                    return 1;
                case RHArrayType.ICLiveHybrid16:
                    return 2;

                case RHArrayType.ICLive24:
                    return 3;
                case RHArrayType.ICLiveHybrid24:
                    return 3;
                case RHArrayType.ICSquared8:
                    return 1;
                case RHArrayType.ICSquared16:
                    return 2;
                case RHArrayType.ICSquared24:
                    return 3;
                case RHArrayType.ICSquared32:
                    return 4;
                case RHArrayType.ICSquared40:
                    return 5;
                case RHArrayType.ICSquared48:
                    return 6;
                case RHArrayType.ICSquared64:
                    return 8;
                case RHArrayType.ICSquared80:
                    return 10;
                case RHArrayType.ICSquared96:
                    return 12;

                // Deprecated
                case RHArrayType.IC48:
                    return 6;
                case RHArrayType.IC64:
                    return 8;
                default:
                    return 0;

            }

        }

        /// <summary>
        /// Encodes the block into the extra data layout that UpdateFromHardwareExtraData reads in
        /// its 20-byte form, followed by a checksum over bytes 0..123 and, on request, the pre-EQ
        /// section padded with 255 up to 256 bytes.
        /// </summary>
        public byte[] EncodeExtra(bool includePreEQ)
        {
            List<byte> values = new List<byte>();
            // Count defaults to 1 when the block has none; the cast keeps only the low byte.
            byte _AudienceAreaCount = (byte)BeamWare1Properties.getValue("Szene.AudienceAreas.Count", 1);
            values.Add(_AudienceAreaCount);
            // Each area takes 20 bytes from byte 1; 0xFF then pads to byte 61, and three areas
            // fill that region exactly.
            for (byte i = 0; i < _AudienceAreaCount; i++)
            {
                float _p1x = BeamWare1Properties.getValue("Szene.AudienceArea[" + i.ToString() + "].P1.X", 0f);
                float _p1y = BeamWare1Properties.getValue("Szene.AudienceArea[" + i.ToString() + "].P1.Y", 0f);
                float _p2x = BeamWare1Properties.getValue("Szene.AudienceArea[" + i.ToString() + "].P2.X", 0f);
                float _p2y = BeamWare1Properties.getValue("Szene.AudienceArea[" + i.ToString() + "].P2.Y", 0f);
                float _earheight = BeamWare1Properties.getValue("Szene.AudienceArea[" + i.ToString() + "].EarHeight", 1.7f);
                values.AddRange(BitConverter.GetBytes(_p1x));
                values.AddRange(BitConverter.GetBytes(_p1y));
                values.AddRange(BitConverter.GetBytes(_p2x));
                values.AddRange(BitConverter.GetBytes(_p2y));
                values.AddRange(BitConverter.GetBytes(_earheight));
            }
            while (values.Count < 61) values.Add(0xFF);
            // Missing position values default to 1.23 and the cradle angle to 0.
            float _y = BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Y", 1.23f);
            float _z = BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Z", 1.23f);
            float _v = BeamWare1Properties.getValue("Szene.LineArrays[0].CradleAngle", 0f);
            values.AddRange(BitConverter.GetBytes(_y));
            values.AddRange(BitConverter.GetBytes(_z));
            values.AddRange(BitConverter.GetBytes(_v));
            string _comm = BeamWare1Properties.getValue("Szene.ProjectComment", "");
            // The comment is cut to 51 characters, and then to whole characters whose UTF-8 bytes
            // fit bytes 73..123.
            if (_comm.Length > 51)
            {
                _comm = _comm.Substring(0, 51);
            }
            UTF8Encoding encode = new UTF8Encoding();
            // Fifty-one characters with two two-byte UTF-8 characters need 53 bytes; if the last
            // characters are single-byte, two are removed, leaving 49 characters in 51 bytes.
            while (encode.GetByteCount(_comm) > 51)
            {
                _comm = _comm.Substring(0, _comm.Length - 1);
            }
            // The comment is padded with 0xFF up to byte 124, which is the terminator the decoder
            // stops at.
            values.AddRange(encode.GetBytes(_comm));
            while (values.Count < 124) values.Add(0xFF);
            // The checksum is computed over the first 124 bytes and appended after them.
            values.AddRange(RHColumnData.getChecksum(values.ToArray(), 0, 124));
            if (includePreEQ)
            {
                // A null PreEQ writes a count of 0, which the decoder treats as no pre-EQ.
                byte _preeqcount = (PreEQ != null) ? (byte)PreEQ.Length : (byte)0;
                byte _preeqareas = 0;
                for (int i = 0; i < PreEQAreas.Count; i++)
                {
                    // Each area index sets one bit: areas 0 and 2 give 1 + 4 = 5. The bits are
                    // added, so a repeated index carries into the next bit; two entries of 1 give
                    // 4, read back as area 2.
                    _preeqareas += (byte)(1 << preEQAreas[i]);
                }
                values.Add(_preeqcount);
                for (int i = 0; i < _preeqcount; i++)
                {
                    values.AddRange(BitConverter.GetBytes(PreEQ[i]));
                }
                values.Add(_preeqareas);
                // The pre-EQ section is padded with 255 until the whole buffer is 256 bytes, two
                // 128-byte blocks.
                while (values.Count < 256)
                {
                    values.Add(255);
                }
            }
            return values.ToArray();
        }
    }
}
