/*
 * Stands in for column hardware by reading and writing an INI file named cfg-<port>.ini in the
 * application's startup folder. Each present column is a section HWID_<id>, and each register is a
 * key in that section built from four address bytes written as hex. The sweep and write operations
 * open with Connect, which can fail at random according to General/Probability_Connection_Error,
 * and end with Close. Before each call to columnExists, readHardwareData or readFromModule they
 * set SelectedIC, because those helpers all address the section of the selected ID. Worker methods
 * take the BackgroundWorker DoWork signature, report progress through the sender and return their
 * outcome in DoWorkEventArgs.Result, and while withSleep is set, sleeps imitate hardware latency.
 */
namespace BeamWare2.Communication
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Collections;
    using System.Threading;
    using System.Windows.Forms;
    using System.IO;
    using BeamWare1;
    using BeamWare2.Objects;
    using AMS.Profile;
    using CALDATO;

    /// <summary>
    /// Communication Class using INI file read/write access instead of real hardware
    /// </summary>
    public class RHCommunicationINI : RHCommunicationBase
    {
        /// <summary>
        /// Full path of the INI file; the Port getter recovers the port name from it, and the Ini
        /// in myIni is always rebuilt from it.
        /// </summary>
        private string filename;
        private Ini myIni;
        private bool isConnected = false;
        /// <summary>
        /// Section selector shared by columnExists, readHardwareData and the register reads, so it
        /// must be set through SelectedIC before each of those calls.
        /// </summary>
        private int selectedIC;
        /// <summary>
        /// Static, so switching the simulated latency affects every instance at once.
        /// </summary>
        private static bool withSleep = true;
        private static Random myRandom = new Random();

        /// <summary>
        /// Probes only cfg-COM1.ini to cfg-COM9.ini; with cfg-COM2.ini and cfg-COM5.ini present,
        /// the result is { "COM2", "COM5" }. Ports named otherwise are never listed, even though
        /// the constructor accepts any name.
        /// </summary>
        public static string[] GetPortNames()
        {
            List<String> ports = new List<string>();
            for (int i = 1; i < 10; i++)
            {
                String filename = Application.StartupPath + "/cfg-COM" + i + ".ini";
                if (File.Exists(filename))
                {
                    ports.Add("COM" + i);
                }
            }
            return ports.ToArray();
        }
        public RHCommunicationINI(String portName)
            : base()
        {
            // No connection is made here; reads return failure until Connect has succeeded.
            filename = Application.StartupPath + "/cfg-" + portName + ".ini";
            myIni = new Ini(filename);
        }

        public override string Port
        {
            get
            {
                String token = "cfg-";
                String portname = Path.GetFileNameWithoutExtension(filename);
                // For a file cfg-COM3.ini the getter returns "COM3"; a name no longer than the
                // prefix falls back to the whole path.
                if (portname.Length > token.Length)
                {
                    return portname.Substring(token.Length);
                }
                return filename;
            }
            set
            {
                // Changing the port swaps the Ini object but leaves isConnected as it was.
                filename = Application.StartupPath + "/cfg-" + value + ".ini";
                myIni = new Ini(filename);
            }
        }

        public override void PrepareForCanvas(Object sender, DoWorkEventArgs e)
        {
            e.Result = "";
            if (Connect())
            {
                BackgroundWorker myWorker = null;
                if (sender != null)
                {
                    myWorker = (BackgroundWorker)sender;
                }
                // ############################# sweep
                int firstHWID = FirstID;
                int lastHWID = LastID;

                // e.Argument must be a List<RHArray>; each array's list index becomes its CanvasID
                // and the array part of the map below.
                List<RHArray> rhArrays = (List<RHArray>)e.Argument;
                Hashtable IDtoPosInCanvas = new Hashtable();
                e.Result += "The following Arrays are now prepared for Canvas on " + Port + ":" + Environment.NewLine;
                for (int aid = 0; aid < rhArrays.Count; aid++)
                {
                    RHColumn[] columns = rhArrays[aid].getColumns();
                    for (int cid = 0; cid < columns.Length; cid++)
                    {
                        // Maps hardware ID to {array index, zero-based position}; the column with
                        // PosInArray 3 in the second array maps to {1, 2}. If two columns share a
                        // hardware ID, the one seen last wins.
                        IDtoPosInCanvas[columns[cid].HardwareID] = new int[] { aid, columns[cid].PosInArray - 1 };
                    }
                    rhArrays[aid].CanvasID = aid;
                    e.Result += "\"array " + (aid + 1) + "\": " + rhArrays[aid].DescriptionWithType + Environment.NewLine;
                }
                Application.DoEvents();
                for (int hid = firstHWID; hid <= lastHWID; hid++)
                {
                    SelectedIC = hid;
                    if (myWorker != null)
                    {
                        // Progress uses hid itself rather than its offset from firstHWID; with IDs
                        // 1 to 10, hid 5 gives round(100 * 5 / 10.0) = 50.
                        myWorker.ReportProgress((int)Math.Round(100 * hid / (double)(lastHWID - firstHWID + 1)), "Searching/Assigning HW-ID " + hid + " on " + Port);
                    }
                    if (columnExists())
                    {
                        int[] posInCanvas = (int[])IDtoPosInCanvas[hid];
                        if (posInCanvas != null)
                        {
                            myIni.SetValue("HWID_" + hid, "Canvas-Array-ID", posInCanvas[0]);
                            myIni.SetValue("HWID_" + hid, "Canvas-Column-ID", posInCanvas[1]);
                        }
                        else
                        {
                            // A column that answers but belongs to no array is written with 9 for
                            // both canvas IDs.
                            myIni.SetValue("HWID_" + hid, "Canvas-Array-ID", 9);
                            myIni.SetValue("HWID_" + hid, "Canvas-Column-ID", 9);
                        }
                        if (withSleep)
                        {
                            Thread.Sleep(10);
                        }
                    }
                    else
                    {
                        // A missing section is reported only for an ID that some array expects.
                        if (IDtoPosInCanvas[hid] != null)
                        {
                            e.Result += "HW-ID " + hid + " not reachable!";
                        }
                    }
                }
                Close();
            }
            else
            {
                e.Result = "Could not connect to network!";
            }
        }

        public override void DetectColumns(Object sender, DoWorkEventArgs e)
        {
            BackgroundWorker myWorker = null;
            if (sender != null)
            {
                myWorker = (BackgroundWorker)sender;
            }
            // The list is created before connecting, so a failed connection or a cancellation
            // still leaves a possibly partial list in Result.
            e.Result = new List<RHColumnData>();
            string[] sections = myIni.GetSectionNames();

            if (Connect())
            {
                for (int hid = FirstID; hid <= LastID; hid++)
                {
                    SelectedIC = hid;
                    if (myWorker != null)
                    {
                        if (myWorker.CancellationPending)
                        {
                            Close();
                            return;
                        }
                        // Integer division on the offset: with IDs 1 to 16, hid 9 gives (8 * 100)
                        // / 16 = 50 percent.
                        int percentage = ((hid - FirstID) * 100) / (LastID - FirstID + 1);
                        String colfound = "";
                        int colsfound = ((List<RHColumnData>)e.Result).Count;
                        if (colsfound == 1)
                        {
                            colfound = colsfound + " Column detected. ";
                        }
                        else if (colsfound > 1)
                        {
                            colfound = colsfound + " Columns detected. ";
                        }
                        myWorker.ReportProgress(
                            percentage,
                            new DetectColumnsProgress(Port,
                                hid - FirstID,
                                LastID - FirstID + 1,
                                colsfound));
                    }
                    if (columnExists())
                    {
                        RHColumnData col;
                        if (readHardwareData(out col))
                        {
                            RHColumnData newCol = col.Clone();
                            newCol.HardwareID = hid;
                            newCol.COMPort = Port;
                            // One test value per entry of FIRTestRegisters, so FIRTestValues keeps
                            // that length; a failed register read records 0 in its slot.
                            for (int i = 0; i < RHColumnData.FIRTestRegisters.Length; i++)
                            {
                                byte[] result;
                                if (readFromModule(GetAddressFor(i, RHColumnData.FIRTestRegisters[i]), out result))
                                {
                                    newCol.FIRTestValues.Add(tribyte.GetAsInteger(result));
                                }
                                else
                                {
                                    newCol.FIRTestValues.Add(0);
                                }
                            }
                            SBTools.Log2File("Reading Column = " + newCol.IdentifierStr);
                            for (int i = 0; i < newCol.FIRTestValues.Count; i++)
                            {
                                SBTools.Log2File("i=" + i + ", fir=" + newCol.FIRTestValues[i]);
                            }
                            SBTools.Log2File("End of Column " + newCol.IdentifierStr);
                            ((List<RHColumnData>)e.Result).Add(newCol);
                        }
                        else
                        {
                            // A section that cannot be loaded still yields an entry, marked
                            // incompatible with identifier 0, so the caller learns the ID is
                            // occupied.
                            RHColumnData newCol = new RHColumnData();
                            newCol.Identifier = 0;
                            newCol.IsCompatible = false;
                            newCol.HardwareID = hid;
                            newCol.COMPort = Port;
                            ((List<RHColumnData>)e.Result).Add(newCol);
                        }
                    }
                }
                Close();
            }
        }
        public override RHColumnData DetectColumnAt(int hwid)
        {
            // Unlike the sweep, this neither connects nor closes; it returns null unless already
            // connected and the section loads. COMPort is left unset, and a failed register read
            // still adds the value of the zeroed buffer.
            if (isConnected)
            {
                SelectedIC = hwid;
                RHColumnData col;
                if (columnExists() && readHardwareData(out col))
                {
                    RHColumnData newCol = col.Clone();
                    newCol.HardwareID = hwid;
                    for (int i = 0; i < RHColumnData.FIRTestRegisters.Length; i++)
                    {
                        byte[] result;
                        readFromModule(GetAddressFor(i, RHColumnData.FIRTestRegisters[i]), out result);
                        newCol.FIRTestValues.Add(tribyte.GetAsInteger(result));
                    }
                    return newCol;
                }
            }
            return null;
        }

        private bool readFromModule(String address, out byte[] result)
        {
            result = new byte[3];
            // Only an eight-character address is accepted. It is cut into four two-character
            // pairs, each converted by Commons.string2byte, and the overload below formats them
            // back into the lookup key.
            if (address.Length != 8)
            {
                return false;
            }
            byte a1 = Commons.string2byte(address.Substring(0, 2));
            byte a2 = Commons.string2byte(address.Substring(2, 2));
            byte a3 = Commons.string2byte(address.Substring(4, 2));
            byte a4 = Commons.string2byte(address.Substring(6, 2));
            if (readFromModule(a1, a2, a3, a4, out result))
            {
                return true;
            }
            return false;
        }

        public int SelectedIC
        {
            get
            {
                return selectedIC;
            }
            set
            {
                selectedIC = value;
            }
        }

        private bool readFromModule(byte a1, byte a2, byte a3, byte a4, out byte[] result)
        {
            result = new byte[3];
            try
            {
                if (IsConnected)
                {
                    // The key is the four bytes in upper-case hex, so bytes 0x0A, 0x0B, 0x0C and
                    // 0x0D give "0A0B0C0D". A key missing from the selected section reads as
                    // "000000".
                    String key = String.Format(
                        "{0:X2}{1:X2}{2:X2}{3:X2}",
                        a1, a2, a3, a4);
                    String value = myIni.GetValue(
                        "HWID_" + SelectedIC, key, "000000");
                    tribyte tb = new tribyte(value);
                    if (withSleep)
                    {
                        Thread.Sleep(10);
                    }
                    result[0] = tb.b1;
                    result[1] = tb.b2;
                    result[2] = tb.b3;
                    return true;
                }
            }
            catch (Exception)
            {
            }
            // Reached when not connected or when the lookup or parsing throws; result is then the
            // zeroed three-byte buffer.
            return false;
        }

        public override void GetColumnState(
            int hwid,
            out ICConditionState state,
            out int tempFahrenheit)
        {
            // These defaults describe a timeout, which is what callers get when not connected.
            tempFahrenheit = int.MinValue;
            state = ICConditionState.TIMEOUT;
            if (isConnected)
            {
                // Yields 50 to 100; one draw in twenty (Next(20) == 1) adds 30, so the value can
                // reach 130.
                tempFahrenheit = 50 + (int)Math.Round(myRandom.NextDouble() * 50);
                if (myRandom.Next(20) == 1)
                {
                    tempFahrenheit += 30;
                }
                // Of 100 equally likely draws, 1 gives NOT_OK and 2 gives TIMEOUT with no
                // temperature; all the others stay OK.
                int testrand = myRandom.Next(100);
                state = ICConditionState.OK;
                if (testrand == 1)
                {
                    state = ICConditionState.NOT_OK;
                }
                else if (testrand == 2)
                {
                    state = ICConditionState.TIMEOUT;
                    tempFahrenheit = int.MinValue;
                }
                if (withSleep)
                {
                    Thread.Sleep(70);
                }
            }
        }

        public override void WriteColumn(Object sender, DoWorkEventArgs e)
        {
            BackgroundWorker myWorker = null;
            if (sender != null)
            {
                myWorker = (BackgroundWorker)sender;
            }

            if (Connect())
            {
                // WriteData passes { column, writeDSP, preEq }.
                RHColumn col = (RHColumn)((object[])e.Argument)[0];
                if (myWorker != null) myWorker.ReportProgress(5, "Writing to Column ICID " + col.IdentifierStr);
                SelectedIC = col.HardwareID;
                if (columnExists())
                {
                    try
                    {
                        byte[] beamdata = col.OfflineData.Encode(false);
                        byte[] completedata = new byte[beamdata.Length + 2];
                        completedata[0] = 42;
                        completedata[1] = 83;
                        beamdata.CopyTo(completedata, 2);
                        int writeloops = 1;
                        int writelimit = 3;
                        for (int i = 0; i < writelimit && writeloops > 0; i++)
                        {
                            if (myWorker != null) myWorker.ReportProgress(10);

                            // The column's offline settings go straight into the INI. The reports
                            // that follow ramp progress from 10 to 82 in steps of 8 while sleeping
                            // to imitate transfer time.
                            col.OfflineData.writeToIni(myIni);
                            if (withSleep)
                            {
                                Thread.Sleep(50);
                            }
                            for (int j = 0; j < 10; j++)
                            {
                                if (myWorker != null) myWorker.ReportProgress(10 + (8 * j));
                                if (withSleep)
                                {
                                    Thread.Sleep(100);
                                }
                            }
                            if (myWorker != null) myWorker.ReportProgress(90, "Verifying Data for Column ICID " + col.IdentifierStr);
                            if (withSleep)
                            {
                                Thread.Sleep(350);
                            }
                            if (myWorker != null) myWorker.ReportProgress(95);

                            writeloops = 0;
                            if (writeloops == 0)
                            {
                                if (col.Array != null)
                                {
                                    float[,] impResp = null;
                                    // Locking the first open form serialises the impulse-response
                                    // computation with any other code that locks the same form.
                                    lock (Application.OpenForms[0])
                                    {
                                        impResp = getImpResponse(col.OfflineData.lobes, col.Array.ArrayTypeBeamWare1Index, col.Array.PreEQ);
                                        SBTools.Log2File("Writing Column = " + col.IdentifierStr);
                                        for (int j = 0; j < RHColumnData.FIRTestRegisters.Length; j++)
                                        {
                                            // Rows are grouped eight per column position, so
                                            // PosInArray 2 uses rows 8 to 15. Scaling by 8388608
                                            // (2^23) turns a sample into a fixed-point integer;
                                            // 0.5 becomes 4194304.
                                            float val = impResp[j + ((col.PosInArray - 1) * 8), RHColumnData.FIRTestRegisters[j]];
                                            int fir = (int)Math.Round(val * 8388608.0f);
                                            SBTools.Log2File("i=" + j + ", fir=" + fir);
                                        }
                                        SBTools.Log2File("End of Writing Column " + col.IdentifierStr);
                                    }
                                    // Stores the full impulse response for this column and then
                                    // marks the offline data as online; a column without an array
                                    // only gets its settings written.
                                    WriteFIRData(sender, new DoWorkEventArgs(new object[] { impResp, col }));
                                    col.OnlineData = col.OfflineData;
                                }
                                e.Result = true;
                                Close();
                                return;
                            }
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
                Close();
            }
            // Reached when Connect fails, when the section is missing or when the write throws.
            e.Result = false;
        }

        /// <summary>
        /// Expects e.Argument as { float[,] impulse response, RHColumn }. Writes without checking
        /// or opening the connection; any exception makes Result false, possibly after some taps
        /// were already stored.
        /// </summary>
        public void WriteFIRData(Object sender, DoWorkEventArgs e)
        {
            BackgroundWorker myWorker = null;
            if (sender != null)
            {
                myWorker = (BackgroundWorker)sender;
            }
            try
            {
                Object[] argarray = (Object[])e.Argument;
                float[,] impResp = (float[,])argarray[0];
                RHColumn selCol = (RHColumn)argarray[1];
                for (int i = 0; i < 8; i++)
                {
                    if (myWorker != null)
                    {
                        myWorker.ReportProgress(
                            (int)Math.Round(i * 12.5f),
                            "Writing FIR-Data to Column ICID " + selCol.IdentifierStr);
                    }
                    String b = (i < 4) ? "B2" : "B4";
                    // Eight channels of 501 taps each: channels 0 to 3 take prefix B2 and channels
                    // 4 to 7 take B4, with both halves reusing the same four base addresses. For
                    // channel 5 the base is 263680 + 501 = 264181, so tap 0 goes to that address.
                    int baseAddress = 263680 + ((i % 4) * 501);
                    for (int j = 0; j < 501; j++)
                    {
                        if (myWorker != null && (j % 50) == 0)
                        {
                            // Progress is 12.5 per finished channel plus the fraction of taps
                            // done, updated every 50 taps; channel 2 at tap 250 gives round(12.5 *
                            // 2.499) = 31.
                            myWorker.ReportProgress(
                                (int)Math.Round(12.5f * (i + (j / 501.0f))),
                                "Writing FIR-Data to Column ICID " + selCol.IdentifierStr);
                        }
                        tribyte tb0 = new tribyte(baseAddress + j);
                        String address = b + tb0.ToString();
                        // Uses the same row grouping and 2^23 scaling as the test-value logging in
                        // WriteColumn, so the logged values correspond to stored taps.
                        tribyte tb = new tribyte((int)Math.Round(impResp[i + ((selCol.PosInArray - 1) * 8), j] * 8388608.0f));
                        myIni.SetValue("HWID_" + selCol.HardwareID, address, tb);
                        if (withSleep)
                        {
                            Thread.Sleep(4);
                        }
                    }
                }
                e.Result = true;
            }
            catch
            {
                e.Result = false;
            }
        }

        public bool ReadFIRData(RHColumnData column, out float[,] firData)
        {
            firData = new float[0, 0];

            return false;
        }


        public override bool Connect()
        {
            // Does nothing when already connected. Otherwise a positive
            // Probability_Connection_Error makes the attempt fail with that probability, so 0.25
            // fails about one try in four. A failure from the test or the simulated error raises a
            // connection-error event and leaves the instance disconnected.
            if (!isConnected)
            {
                try
                {
                    myIni.Test(true);
                    double conError = myIni.GetValue("General", "Probability_Connection_Error", 0d);
                    if (conError > 0)
                    {
                        double random = Commons.Random.NextDouble();
                        if (random < conError)
                        {
                            throw new Exception("Simulated Connection Error");
                        }
                    }
                    if (withSleep)
                    {
                        Thread.Sleep(2);
                    }
                    isConnected = true;
                    RaiseConnectionChanged("Connected");
                }
                catch
                {
                    isConnected = false;
                    RaiseConnectionError("Error connecting to " + filename + "!");
                }
            }
            return isConnected;
        }

        public override bool StartTestTone(RHColumnData column, float frequency, float loudness)
        {
            if (!Connect())
            {
                return false;
            }
            // No tone is produced; only the start time is logged in the column's section. The
            // Start methods leave the connection open, while the Stop methods close it.
            myIni.SetValue("HWID_" + column.HardwareID, "LastTestToneStart", DateTime.Now.ToString());
            return true;
        }

        public override bool StartTestTone(RHArray array, float frequency, float loudness)
        {
            if (!Connect())
            {
                return false;
            }
            RHColumn[] cols = array.getColumns();
            for (int i = 0; i < cols.Length; i++)
            {
                // Only non-null columns that are online are stamped.
                if (cols[i] != null && cols[i].IsOnline)
                {
                    myIni.SetValue("HWID_" + cols[i].HardwareID, "LastTestToneStart", DateTime.Now.ToString());
                }
            }
            return true;
        }

        public override bool StopTestTone(RHColumnData column)
        {
            if (!Connect())
            {
                return false;
            }
            myIni.SetValue("HWID_" + column.HardwareID, "LastTestToneStop", DateTime.Now.ToString());
            Close();
            return true;
        }

        public override bool StopTestTone(RHArray array)
        {
            if (!Connect())
            {
                return false;
            }
            RHColumn[] cols = array.getColumns();
            for (int i = 0; i < cols.Length; i++)
            {
                if (cols[i] != null && cols[i].IsOnline)
                {
                    myIni.SetValue("HWID_" + cols[i].HardwareID, "LastTestToneStop", DateTime.Now.ToString());
                }
            }
            Close();
            return true;
        }

        public override bool Close()
        {
            // Always raises Disconnected, even when no connection was open, and so returns true.
            isConnected = false;
            RaiseConnectionChanged("Disconnected");
            return !isConnected;
        }

        public override bool IsConnected
        {
            get
            {
                return isConnected;
            }
        }

        private bool columnExists()
        {
            if (withSleep)
            {
                Thread.Sleep(70);
            }
            // A column counts as present exactly when its HWID_ section exists.
            return myIni.HasSection("HWID_" + SelectedIC);
        }

        private bool readHardwareData(out RHColumnData result)
        {
            result = new RHColumnData();
            try
            {
                result.loadFromIni(myIni, "HWID_" + SelectedIC);
                result.HardwareID = SelectedIC;
                if (withSleep)
                {
                    Thread.Sleep(250);
                }
                return true;
            }
            catch
            {
                // A loading error becomes false, and DetectColumns then records an incompatible
                // placeholder.
                return false;
            }
        }

        private bool writeHardwareData(RHColumnData hardwareData)
        {
            // Needs an existing connection; the data writes itself through writeToIni, followed by
            // a long simulated write delay.
            if (!isConnected)
            {
                return false;
            }

            try
            {
                hardwareData.writeToIni(myIni);
                if (withSleep)
                {
                    Thread.Sleep(1350);
                }
                return true;
            }
            catch
            {
            }
            return false;
        }

    }
}
