/*
 * Keeps the project's model: arrays, the columns found on the network and which slot of which
 * array each fills, plus the layout bitmap, file name and notes. Network scans enter through
 * OnColumnsDetected and OnArraysDetected, which merge columns by Identifier and create missing
 * arrays. Saving and loading go through addProperties and loadProperties, which write and read one
 * flat key tree under a base name. Any change ends in OnNetworkChange, which refreshes the
 * optional list views and raises ProjectNetworkViewChanged. SuspendEvents is a counter shared by
 * every event path, so batch operations raise events once at the end.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using BeamWare2.Communication;
using BwBase;

namespace BeamWare2.Objects
{
    /// <summary>
    /// A BeamWare II project: the arrays, the columns found on the network and how they are assigned,
    /// the layout bitmap and the project's file and notes.
    /// </summary>
    public class RHProject
    {
        /// <summary>
        /// Shared by all projects and not readonly, so a change here affects every view that reads
        /// them.
        /// </summary>
        public static Color ColorOffline = Color.DarkGray;
        public static Color ColorOutdated = Color.Orange;
        public static Color ColorSynchonized = Color.LimeGreen;
        public static Color ColorNotInitialized = Color.Red;

        /// <summary>
        /// List order is the index order used by getArray(int), getColumn(int) and the Array[i] and
        /// Column[i] keys written by addProperties.
        /// </summary>
        private readonly List<RHArray> arrays = new List<RHArray>();
        private readonly List<RHColumn> columns = new List<RHColumn>();
        private Bitmap layoutBitmap;
        /// <summary>
        /// Used until SetBitmap is called; every SetBitmap call in this class passes the bitmap's
        /// own pixel size.
        /// </summary>
        private RectangleF layoutBitmapBounds = new RectangleF(0, 0, 1000, 1000);

        /// <summary>While not 0, the project raises no events.</summary>
        public int SuspendEvents = 0;
        /// <summary>
        /// Not a rooted path, so HasValidFilename stays false until a full path is set; Clear
        /// restores this value.
        /// </summary>
        private string filename = "New Project.rhb";
        public string Title = "";
        public string Author = "";
        public string Notes = "";
        /// <summary>The project's properties as last saved or loaded, to tell whether it changed since.</summary>
        public SBProperties SavedProjectData = new SBProperties();
        /// <summary>
        /// Both list views may be null; rows and groups are only mirrored for items added while the
        /// view is set.
        /// </summary>
        public ListView ListViewArrays;
        public ListView ListViewColumns;

        /// <summary>
        /// Also forwards every added array's own property events (see addArray); both events are
        /// muted while SuspendEvents is not 0.
        /// </summary>
        public event SBPropertyChangedEventHandler SBPropertyChangedEvent;
        public event SBSinglePropertyChangedEventHandler ProjectNetworkViewChanged;

        /// <summary>The project's file; setting it raises "Filename" (the window shows it in its title).</summary>
        public string Filename
        {
            get { return filename; }
            set
            {
                // The event is raised even when the name is unchanged.
                filename = value;
                RaiseSBPropertyChangedEvent("Filename", this);
            }
        }

        public string FilenameBase
        {
            // For example "C:\Shows\Hall.rhb" gives "Hall".
            get { return Path.GetFileNameWithoutExtension(Filename); }
        }

        /// <summary>True once the project has a place on disk (it was saved or loaded).</summary>
        public bool HasValidFilename
        {
            get { return Path.IsPathRooted(Filename); }
        }

        #region arrays and columns

        public int ArrayCount { get { return arrays.Count; } }
        public int ColumnCount { get { return columns.Count; } }

        /// <summary>
        /// Out-of-range indexes give null here, while getColumn(int) throws instead.
        /// </summary>
        public RHArray getArray(int index) { return index >= 0 && index < arrays.Count ? arrays[index] : null; }

        public RHArray getArray(uint id)
        {
            // First array with that ID, or null; a uint argument picks this overload, an int one
            // the index overload.
            return arrays.Find(delegate (RHArray a) { return a.ID == id; });
        }

        public RHArray getArray(string description)
        {
            return arrays.Find(delegate (RHArray a) { return a.Description == description; });
        }

        public RHColumn getColumn(int index) { return columns[index]; }

        public RHColumn getColumn(uint identifier)
        {
            return columns.Find(delegate (RHColumn c) { return c.Identifier == identifier; });
        }

        /// <summary>The array whose row is selected in the list of arrays, or null.</summary>
        public RHArray getSelectedArray()
        {
            return arrays.Find(delegate (RHArray a) { return a.ListOfArrayItem.Selected; });
        }

        /// <summary>Arrays that have every slot assigned to a column that is online.</summary>
        public RHArray[] GetArraysCompleteOnline()
        {
            // An array with no columns at all is left out even if the other two tests pass.
            return arrays.FindAll(delegate (RHArray a) { return a.getColumns().Length > 0 && a.HasAllColumnsAssigned && a.HasAllColumnsOnline; }).ToArray();
        }

        public void addArray(RHArray array)
        {
            arrays.Add(array);
            array.SBPropertyChangedEvent += RaiseSBPropertyChangedEvent;
            // The row and the column group are added before ArrayAdded is raised, so handlers
            // already find them in the views.
            if (ListViewArrays != null) ListViewArrays.Items.Add(array.ListOfArrayItem);
            if (ListViewColumns != null) ListViewColumns.Groups.Add(array.ColumnGroup);
            RaiseSBPropertyChangedEvent("ArrayAdded", array);
        }

        /// <summary>Removes the array; its columns stay in the project, unassigned.</summary>
        public void removeArray(RHArray array)
        {
            // Each unassignment goes through the Array setter and calls OnNetworkChange while the
            // array is still in the list.
            foreach (RHColumn c in columns)
                if (c.Array == array) c.SetArrayAndPosition(null, 0);
            arrays.Remove(array);
            // Unsubscribed so a removed array no longer raises project events.
            array.SBPropertyChangedEvent -= RaiseSBPropertyChangedEvent;
            if (ListViewArrays != null) ListViewArrays.Items.Remove(array.ListOfArrayItem);
            if (ListViewColumns != null) ListViewColumns.Groups.Remove(array.ColumnGroup);
            RaiseSBPropertyChangedEvent("ArrayRemoved", array);
        }

        public void addColumn(RHColumn column)
        {
            columns.Add(column);
            // Reading ListOfColumnsItem creates the row on first use and fills its texts.
            if (ListViewColumns != null) ListViewColumns.Items.Add(column.ListOfColumnsItem);
            OnNetworkChange();
        }

        public void removeColumn(RHColumn column)
        {
            // A column not in the project is ignored.
            int i = columns.IndexOf(column);
            if (i >= 0) removeColumnAt(i);
        }

        public void removeColumnAt(int index)
        {
            // Throws for an index outside the list; the removed column keeps its Array and
            // PosInArray.
            RHColumn column = columns[index];
            columns.RemoveAt(index);
            if (ListViewColumns != null) ListViewColumns.Items.Remove(column.ListOfColumnsItem);
            OnNetworkChange();
        }

        public void Clear()
        {
            while (arrays.Count > 0) removeArray(arrays[0]);
            while (columns.Count > 0) removeColumnAt(0);
            // Arrays are removed before columns, so each column is unassigned first; the Filename
            // setter raises "Filename", the text fields are reset without an event.
            Filename = "New Project.rhb";
            Title = Author = Notes = "";
            // The window's default layout (none without the window).
            Bitmap standard = FormBeamWare2.DefaultBitmap;
            // Without a default bitmap the previous layout bitmap and bounds stay in place.
            if (standard != null) SetBitmap(standard, new RectangleF(0, 0, standard.Width, standard.Height));
        }

        #endregion

        #region network

        /// <summary>
        /// Takes the columns found on the network: known ones (same Identifier) get the new data,
        /// new ones are added unassigned.
        /// </summary>
        public void OnColumnsDetected(List<RHColumnData> detected)
        {
            // Each new column raises OnNetworkChange through addColumn, then one more call follows
            // for the whole batch.
            foreach (RHColumnData data in detected) takeColumn(data);
            OnNetworkChange();
        }

        /// <summary>
        /// Takes the columns found on the network together with the arrays they report: an array
        /// not yet in the project is created from the column's data, and the column goes into its slot.
        /// </summary>
        public void OnArraysDetected(List<RHColumnData> detected)
        {
            // A counter, not a flag, so this also works inside loadProperties; ArrayAdded events
            // of arrays created here are dropped, not delayed.
            SuspendEvents++;
            foreach (RHColumnData data in detected)
            {
                RHColumn column = takeColumn(data);
                // Such columns are still taken: a new one stays unassigned, a known one keeps its
                // previous slot.
                if (!data.IsCompatible || !data.IsInitialized || data.ArrayType == RHArrayType.Undefined) continue;
                // Looked up by ID, so the first column of an array creates it and the later
                // columns of that array join it.
                RHArray array = getArray(data.ArrayID);
                if (array == null)
                {
                    array = new RHArray(this, data);
                    addArray(array);
                }
                column.SetArrayAndPosition(array, data.PosInArray);
            }
            // Events are back on before the single refresh for the whole scan.
            SuspendEvents--;
            OnNetworkChange();
        }

        public void OnRestoreProjectFromNetwork(List<RHColumnData> detected)
        {
            OnArraysDetected(detected);
        }

        private RHColumn takeColumn(RHColumnData data)
        {
            // Identifier 0 never matches, so two detections with Identifier 0 add two separate
            // columns.
            RHColumn column = data.Identifier == 0 ? null : getColumn(data.Identifier);
            if (column == null)
            {
                column = new RHColumn(this, data);
                addColumn(column);
            }
            else
            {
                // Only the network-side fields change; ColumnType, IsCompatible and the array
                // assignment stay as they were.
                column.HardwareID = data.HardwareID;
                column.COMPort = data.COMPort;
                column.OnlineData = data;
            }
            return column;
        }

        /// <summary>Refreshes the list rows and tells the network views that assignments or states changed.</summary>
        public void OnNetworkChange()
        {
            // While suspended nothing is refreshed and nothing is queued; the code that suspends
            // calls this again afterwards.
            if (SuspendEvents != 0) return;
            UpdateListOfArrayItems();
            if (ProjectNetworkViewChanged != null) ProjectNetworkViewChanged(this);
        }

        public void UpdateListOfArrayItems()
        {
            foreach (RHArray a in arrays)
            {
                a.LayoutIcon = null;
                a.UpdateListOfArrayItem();
            }
            foreach (RHColumn c in columns)
            {
                // The getter refreshes the row's texts, icon and group as a side effect; the value
                // itself is not needed.
                ListViewItem unused = c.ListOfColumnsItem;
            }
        }

        #endregion

        #region layout bitmap

        public void SetBitmap(Bitmap bitmap, RectangleF bounds)
        {
            layoutBitmap = bitmap;
            layoutBitmapBounds = bounds;
            // Raised even when the same bitmap is set again.
            RaiseSBPropertyChangedEvent("LayoutBitmap", this);
        }

        public Bitmap LayoutBitmap { get { return layoutBitmap; } }
        public RectangleF LayoutBitmapBounds { get { return layoutBitmapBounds; } }

        #endregion

        #region properties

        /// <summary>
        /// Writes title, author, notes, the layout bitmap, every array (RHArray.addProperties) and
        /// every column with its assignment under basename.
        /// </summary>
        public void addProperties(ref SBProperties data, string basename)
        {
            // Keys hang off basename; with "Project" a column's key looks like
            // "Project.Column[2].ArrayID".
            data.setValue(basename + ".Title", Title);
            data.setValue(basename + ".Author", Author);
            data.setValue(basename + ".Notes", Notes);
            // Without a bitmap the key is left out, so loading keeps the default layout set by
            // Clear.
            if (layoutBitmap != null) data.setValue(basename + ".LayoutBitmap", SBProperties.Bitmap2String(layoutBitmap));
            data.setValue(basename + ".Arrays.Count", arrays.Count);
            for (int i = 0; i < arrays.Count; i++) arrays[i].addProperties(ref data, basename + ".Array[" + i + "]");
            data.setValue(basename + ".Columns.Count", columns.Count);
            for (int i = 0; i < columns.Count; i++)
            {
                RHColumn c = columns[i];
                string b = basename + ".Column[" + i + "]";
                // Stored as a decimal string, which loadArraysAndColumns reads back with
                // uint.Parse.
                data.setValue(b + ".Identifier", c.Identifier.ToString());
                data.setValue(b + ".HardwareID", c.HardwareID);
                data.setValue(b + ".COMPort", c.COMPort);
                data.setValue(b + ".ColumnType", (int)c.ColumnType);
                // An empty string marks an unassigned column; OnlineData, IsCompatible and
                // OfflineFIRTestValues are not written.
                data.setValue(b + ".ArrayID", c.Array == null ? "" : c.Array.ID.ToString());
                data.setValue(b + ".PosInArray", c.PosInArray);
            }
        }

        /// <summary>Replaces the project by the one addProperties wrote under basename.</summary>
        public void loadProperties(SBProperties data, string basename)
        {
            // Clear, SetBitmap and every add run with events muted; Filename ends up as the
            // default name, since data holds no file name.
            SuspendEvents++;
            Clear();
            Title = data.getValue(basename + ".Title", "");
            Author = data.getValue(basename + ".Author", "");
            Notes = data.getValue(basename + ".Notes", "");
            string bitmap = data.getValue(basename + ".LayoutBitmap", "");
            if (bitmap.Length > 0)
            {
                Bitmap b = SBProperties.String2Bitmap(bitmap);
                // The bounds become the bitmap's own size, as in Clear.
                SetBitmap(b, new RectangleF(0, 0, b.Width, b.Height));
            }
            loadArraysAndColumns(data, basename);
            SuspendEvents--;
            OnNetworkChange();
        }

        /// <summary>Adds the arrays and columns that addProperties wrote under basename.</summary>
        public void loadArraysAndColumns(SBProperties data, string basename)
        {
            // A missing count reads as 0, so no arrays are added.
            for (int i = 0; i < data.getValue(basename + ".Arrays.Count", 0); i++)
            {
                RHArray array = new RHArray(this);
                // Arrays are loaded and added before any column, because each column finds its
                // array by ID with getArray.
                array.loadProperties(data, basename + ".Array[" + i + "]");
                addArray(array);
            }
            for (int i = 0; i < data.getValue(basename + ".Columns.Count", 0); i++)
            {
                string b = basename + ".Column[" + i + "]";
                RHColumn c = new RHColumn(this);
                // A missing key gives "0", which matches no column in takeColumn's lookup.
                c.Identifier = uint.Parse(data.getValue(b + ".Identifier", "0"));
                c.HardwareID = data.getValue(b + ".HardwareID", -1);
                c.COMPort = data.getValue(b + ".COMPort", "");
                c.ColumnType = (RHColumnType)data.getValue(b + ".ColumnType", (int)RHColumnType.IC8);
                string arrayID = data.getValue(b + ".ArrayID", "");
                // An ID with no loaded array gives the column a position but a null Array.
                if (arrayID.Length > 0) c.SetArrayAndPosition(getArray(uint.Parse(arrayID)), data.getValue(b + ".PosInArray", 0));
                addColumn(c);
            }
        }

        #endregion

        public void RaiseSBPropertyChangedEvent(string property, object sender)
        {
            // Dropped while suspended, not raised later.
            if (SuspendEvents != 0) return;
            if (SBPropertyChangedEvent != null) SBPropertyChangedEvent(property, sender);
        }
    }
}
