using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using BeamWare2.Communication;

namespace BeamWare2.Objects
{
    /// <summary>
    /// One Iconyx column: its identity on the network (Identifier, HardwareID, COM port), the slot
    /// it fills in an array, and the data last read from it (OnlineData). OfflineData is what the
    /// column should hold: the array's setup for this slot.
    /// </summary>
    public class RHColumn
    {
        private readonly RHProject project;
        private RHArray array;
        private RHColumnData onlineData;
        private ListViewItem listOfColumnsItem;

        public uint Identifier = 0;
        public int HardwareID = -1;
        /// <summary>Slot in the array, counted from 1.</summary>
        public int PosInArray = 0;
        public string COMPort = "";
        public RHColumnType ColumnType = RHColumnType.IC8;
        public bool IsCompatible = true;
        /// <summary>The FIR taps at RHColumnData.FIRTestRegisters that the array's setup gives this column.</summary>
        public List<int> OfflineFIRTestValues = new List<int>();

        public RHColumn(RHProject aProject)
        {
            project = aProject;
        }

        /// <summary>A column as found on the network.</summary>
        public RHColumn(RHProject aProject, RHColumnData detected) : this(aProject)
        {
            Identifier = detected.Identifier;
            HardwareID = detected.HardwareID;
            COMPort = detected.COMPort;
            ColumnType = detected.ColumnType;
            IsCompatible = detected.IsCompatible;
            onlineData = detected;
        }

        public RHArray Array
        {
            get { return array; }
            set
            {
                if (array != value)
                {
                    array = value;
                    if (project != null) project.OnNetworkChange();
                }
            }
        }

        public void SetArrayAndPosition(RHArray anArray, int position)
        {
            PosInArray = position;
            Array = anArray;
        }

        public string IdentifierStr
        {
            get
            {
                string r = String.Format("{0:X8}", Identifier);
                return r.Insert(6, ":").Insert(4, ":").Insert(2, ":");
            }
        }

        /// <summary>What the column should hold, built from the array's current setup.</summary>
        public RHColumnData OfflineData
        {
            get { return new RHColumnData(this); }
        }

        /// <summary>The data last read from (or written to) the column; null while it is offline.</summary>
        public RHColumnData OnlineData
        {
            get { return onlineData; }
            set { onlineData = value; }
        }

        public bool IsOnline
        {
            get { return onlineData != null; }
        }

        public bool IsUpToDate
        {
            get { return IsOnline && OfflineData.ValueEquals(onlineData); }
        }

        /// <summary>Takes this column's test taps from the impulse responses of the whole array (8 rows per column).</summary>
        public void ExtractCurrentTestFIR(float[,] fir)
        {
            OfflineFIRTestValues = new List<int>();
            for (int j = 0; j < RHColumnData.FIRTestRegisters.Length; j++)
            {
                OfflineFIRTestValues.Add((int)Math.Round(fir[j + (PosInArray - 1) * 8, RHColumnData.FIRTestRegisters[j]] * 8388608.0));
            }
        }

        /// <summary>
        /// The column's row in the list of columns, in the order of its headers: id, slot, state,
        /// type, hardware id, port; its icon has the colour of the state (NetworkControl's image list).
        /// </summary>
        public ListViewItem ListOfColumnsItem
        {
            get
            {
                if (listOfColumnsItem == null)
                {
                    listOfColumnsItem = new ListViewItem(IdentifierStr);
                    listOfColumnsItem.Tag = this;
                    for (int i = 0; i < 5; i++) listOfColumnsItem.SubItems.Add("");
                }
                ListViewItem it = listOfColumnsItem;
                bool initialized = IsOnline && onlineData.IsCompatible && onlineData.IsInitialized;
                it.Text = IdentifierStr;
                it.SubItems[1].Text = array == null ? "-" : PosInArray.ToString();
                it.SubItems[2].Text = !IsOnline ? "offline" : !initialized ? "not initialized" : (array == null ? "online" : (IsUpToDate ? "synchronized" : "not synchronized"));
                it.SubItems[3].Text = ColumnType.ToString();
                it.SubItems[4].Text = HardwareID.ToString();
                it.SubItems[5].Text = COMPort;
                it.ImageIndex = !IsOnline ? 0 : !initialized ? 3 : (IsUpToDate ? 2 : 1);
                it.Group = array == null ? null : array.ColumnGroup;
                return it;
            }
        }

        public static Bitmap SelectBitmapForType(RHColumnType type, Bitmap bitmapIC8, Bitmap bitmapIC168)
        {
            return type == RHColumnType.IC168 ? bitmapIC168 : bitmapIC8;
        }

        public override string ToString()
        {
            return IdentifierStr;
        }
    }
}
