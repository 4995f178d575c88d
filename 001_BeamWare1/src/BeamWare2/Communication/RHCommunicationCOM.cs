/*
 * Drives loudspeaker columns over one IconyxCom connection that every instance shares. It runs
 * tone tests, stores settings to EEPROM, detects columns, and writes weights, extra data and FIR
 * data to a column or a preset. Each operation opens the connection with Connect, selects a column
 * by hardware ID through SelectedIC, and then calls IconyxCom with selectedMAC and ColumnByte.
 * Column and preset writes encode offline data, write it, then close, reopen, read it back and
 * compare, for up to three attempts. FIR data is sent only once that check passes. Long operations
 * take an optional BackgroundWorker as sender for progress and return their outcome through
 * DoWorkEventArgs.Result.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using IconyxCommunication;

namespace BeamWare2.Communication
{
    public class RHCommunicationCOM : RHCommunicationBase
    {
        /// <summary>
        /// The single connection used by every instance. The first constructor reconfigures it,
        /// while the second constructor and the icCom setter replace it for all instances at once.
        /// </summary>
        private static IconyxCom com;
        /// <summary>
        /// Destination MAC as stored in selectedMAC. On discovery ports each successful SelectedIC
        /// assignment overwrites it, and the preset read helpers send to it.
        /// </summary>
        public string icMAC
        {
            get
            {
                return selectedMAC;
            }
            set
            {
                selectedMAC = value;
            }
        }

        /// <summary>
        /// True for a port that BeamWare II builds from its settings: its columns are the devices that
        /// discovery found, each reached through its own MAC as that device's column 0.
        /// </summary>
        private readonly bool byDiscovery;

        /// <summary>
        /// This constructor sets values on the shared static port, the RS-485 line of that name. When
        /// no IconyxCom has been assigned yet (through the other constructor or icCom), it opens one.
        /// </summary>
        public RHCommunicationCOM(string port, int readTimeout, int writeTimeout)
        {
            // Only the first construction on an empty static creates the IconyxCom. Later
            // instances reconfigure that same object, so their port and timeouts replace the
            // earlier ones for every instance.
            if (com == null)
                com = new IconyxCom(new CalriLix.PASSBridge.Manager(), new CalriLix.PACNDisco.Manager(), new CalriLix.PAPoller2.Manager(), 0, false);
            com.CobraBus = false;
            com.ComPort = port;
            // Only this constructor sets byDiscovery. An instance built from an existing IconyxCom
            // keeps false, so ColumnByte returns the hardware ID and columnExists makes no query.
            byDiscovery = true;
            com.PortName = port;
            com.ReadTimeout = readTimeout;
            com.WriteTimeout = writeTimeout;
        }

        /// <summary>
        /// Constructs a COM interface for an existing IconyxCom.
        /// </summary>
        /// <param name="icCom">An IconyxCom that will be used in the communication.</param>
        public RHCommunicationCOM(IconyxCom icCom)
        {
            // Assigning the static field switches the connection for every instance, not just this
            // one.
            com = icCom;
        }
        public IconyxCom icCom
        {
            get
            {
                return RHCommunicationCOM.com;
            }
            set
            {
                com = value;
            }
        }
        /// <summary>
        /// -1 means no column is selected. Connect and Close reset it, so after a reconnect the
        /// next SelectedIC assignment sends the hardware ID again.
        /// </summary>
        private int selectedIC = -1;
        private string selectedMAC = "";
        private List<byte> presetData = new List<byte>();

        /// <summary>
        /// The setter closes the shared connection before renaming it, so the next Connect opens
        /// the new port.
        /// </summary>
        public override string Port
        {
            get
            {
                return com.PortName;
            }
            set
            {
                com.Close();
                com.PortName = value;
            }
        }

        /// <summary>
        /// Leaves the connection open after starting the tone. Only the stop overloads close it, so
        /// a start and stop pair runs on one open connection.
        /// </summary>
        public override bool StartTestTone(RHColumnData column, float frequency, float loudness)
        {
            if (!Connect()) return false;
            StartTestToneForIC(column.HardwareID, frequency, loudness);
            return true;
        }

        public override bool StopTestTone(RHColumnData column)
        {
            if (!Connect()) return false;
            StopTestToneForIC(column.HardwareID);
            Close();
            return true;
        }
        /// <summary>
        /// Starts the tone on each non-null slot in array order. Each column is selected through
        /// SelectedIC before its command, so every slot after the first changes the selection.
        /// </summary>
        public override bool StartTestTone(BeamWare2.Objects.RHArray array, float frequency, float loudness)
        {
            if (!Connect()) return false;
            BeamWare2.Objects.RHColumn[] cols = array.getColumns();
            for (int i = 0; i < cols.Length; i++)
                if (cols[i] != null)
                {
                    StartTestToneForIC(cols[i].HardwareID, frequency, loudness);
                }
            return true;
        }

        public override bool StopTestTone(BeamWare2.Objects.RHArray array)
        {
            if (!Connect()) return false;
            BeamWare2.Objects.RHColumn[] cols = array.getColumns();
            for (int i = 0; i < cols.Length; i++)
                if (cols[i] != null)
                {
                    StopTestToneForIC(cols[i].HardwareID);
                }
            Close();
            return true;
        }

        /// <summary>
        /// Expects e.Argument to be an object array with the column at index 0. The column is not
        /// selected here, so selectedMAC is whatever the last SelectedIC assignment left. The
        /// connection is left open afterwards.
        /// </summary>
        public override void StoreToEEPROM(object sender, DoWorkEventArgs e)
        {
            if (!Connect()) return;
            BackgroundWorker bw = null;
            if (sender != null)
            {
                bw = (BackgroundWorker)sender;
            }
            // The heading text is reported with a progress of -1 before any percentage.
            if (bw != null) bw.ReportProgress(-1, "Storing to EEPROM" + Environment.NewLine + "[" + selectedMAC + "]");
            object[] data = (object[])e.Argument;
            BeamWare2.Objects.RHColumn col = (BeamWare2.Objects.RHColumn)data[0];
            byte colByte = ColumnByte(col.HardwareID);
            com.StoreToEEPROM(selectedMAC, colByte);
            // After the store command it waits 5 × 500 ms plus 250 ms, 2.75 s in all, reporting 0,
            // 20, 40, 60, 80 and then 100. The wait does not query the device.
            for (int i = 0; i < 5; i++)
            {
                if (bw != null) bw.ReportProgress(i * 20, "Storing to EEPROM" + Environment.NewLine + "[" + selectedMAC + "]");
                System.Threading.Thread.Sleep(500);
            }
            if (bw != null) bw.ReportProgress(100, "Storing to EEPROM" + Environment.NewLine + "[" + selectedMAC + "]");
            System.Threading.Thread.Sleep(250);
        }

        /// <summary>
        /// Setting a negative value clears the selection without bus traffic. Setting the value
        /// already selected does nothing, so repeated selections of one column cost no traffic
        /// until Connect or Close reset selectedIC. Connection failure, a false SetHardwareID or an
        /// exception all leave selectedIC at -1, and selectedMAC keeps its old value. Exceptions
        /// are turned into a connection error event and are never rethrown, so callers can detect
        /// failure only through the getter returning -1.
        /// </summary>
        private int SelectedIC
        {
            set
            {
                if (value < 0)
                {
                    selectedIC = -1;
                    return;
                }
                if (selectedIC != value)
                {
                    try
                    {
                        if (Connect())
                        {
                            bool result = com.SetHardwareID(value);
                            if (result)
                            {
                                selectedIC = value;
                                // On discovery ports each device is reached through its MAC, so
                                // the MAC is fetched once per new selection.
                                if (byDiscovery) selectedMAC = com.GetMacAddress(value);
                                return;
                            }
                        }
                    }
                    catch
                    {
                        RaiseConnectionError("COM-Error. Cannot select HWID " + selectedIC);
                    }
                    selectedIC = -1;
                }
            }
            get
            {
                return selectedIC;
            }
        }

        /// <summary>
        /// The column byte of a column: its hardware ID on a port of one device (as DALROTO builds it),
        /// 0 on a port of discovered devices.
        /// </summary>
        private byte ColumnByte(int hardwareID)
        {
            // For example, hardware ID 7 gives byte 7 on a single-device port and 0 on a discovery
            // port. Convert.ToByte throws for IDs outside 0 to 255.
            return byDiscovery ? (byte)0 : Convert.ToByte(hardwareID);
        }

        /// <summary>
        /// Clamps to -100..0 dB, converts dB to a linear gain scaled by 2^23, and negates it. 0 dB
        /// gives -8388608, -6 dB gives about -4204263, and -100 dB gives -84.
        /// </summary>
        private tribyte GetCodedLoudness(float loudness)
        {
            loudness = (float)Math.Max(loudness, -100.0);
            loudness = (float)Math.Min(loudness, 0.0);
            int decVal = -(int)Math.Round(Math.Pow(2, 23) * Math.Pow(10, loudness / 20.0));
            return new tribyte(decVal);
        }

        /// <summary>
        /// Clamps to 20..20000 Hz and scales by 174763/1000. 1000 Hz gives 174763, 20000 Hz gives
        /// 3495260, and 20 Hz gives 3495.
        /// </summary>
        private tribyte GetCodedFrequency(float frequency)
        {
            frequency = (float)Math.Max(20.0, frequency);
            frequency = (float)Math.Min(20000.0, frequency);
            int decVal = (int)Math.Round(174763f * frequency / 1000.0);
            return new tribyte(decVal);
        }

        /// <summary>
        /// Selects the column first, so on discovery ports selectedMAC names that column's device.
        /// IconyxCom receives the frequency rounded to whole Hz and the loudness in dB as given.
        /// </summary>
        private void StartTestToneForIC(int hardwareID, float frequency, float loudness)
        {
            SelectedIC = hardwareID;
            string freqString = GetCodedFrequency(frequency).ToString();
            string loudnessString = GetCodedLoudness(loudness).ToString();
            com.StartTestTone(selectedMAC, ColumnByte(hardwareID), (int)Math.Round(frequency), loudness);
        }
        private void StopTestToneForIC(int hardwareID)
        {

            // Selection comes before the command so selectedMAC matches this hardware ID on
            // discovery ports.
            SelectedIC = hardwareID;
            com.StopTestTone(selectedMAC, ColumnByte(hardwareID));
        }
        private static bool writeToModule(byte a1, byte a2, byte a3, byte a4,
            byte v1, byte v2, byte v3)
        {
            if (com.IsOpen)
            {
                try
                {
                    byte[] message = new byte[] { a1, a2, a3, a4, v1, v2, v3 };
                    return true;
                }
                catch
                {
                    return false;
                }
            }
            return false;
        }
        private static bool writeToModule(string address, tribyte value)
        {
            // The address must be exactly eight characters. It is cut into four two-character
            // pieces, each converted by CALDATO.Commons.string2byte.
            if ((address.Length != 8))
            {
                return false;
            }
            byte a1 = CALDATO.Commons.string2byte(address.Substring(0, 2));
            byte a2 = CALDATO.Commons.string2byte(address.Substring(2, 2));
            byte a3 = CALDATO.Commons.string2byte(address.Substring(4, 2));
            byte a4 = CALDATO.Commons.string2byte(address.Substring(6, 2));
            return writeToModule(a1, a2, a3, a4, value.b1, value.b2, value.b3);
        }
        private static bool writeToModule(string address, string value)
        {

            tribyte val = new tribyte(value);
            return writeToModule(address, val);
        }
        /// <summary>
        /// Builds a 7-byte record: the four address bytes from the 8-character address, then the
        /// three bytes of the tribyte parsed from value. The result is null when the address has
        /// any other length. value is parsed before the length check, so a bad value can throw even
        /// with a bad address.
        /// </summary>
        private static byte[] createFIRBuffer(string address, string value)
        {

            tribyte val = new tribyte(value);
            if ((address.Length != 8))
            {
                return null;
            }
            byte a1 = CALDATO.Commons.string2byte(address.Substring(0, 2));
            byte a2 = CALDATO.Commons.string2byte(address.Substring(2, 2));
            byte a3 = CALDATO.Commons.string2byte(address.Substring(4, 2));
            byte a4 = CALDATO.Commons.string2byte(address.Substring(6, 2));
            return new byte[] { a1, a2, a3, a4, val.b1, val.b2, val.b3 };
        }
        /// <summary>
        /// Sets e.Result to an empty list first, so a failed connection or a cancellation still
        /// leaves a list for the caller. On cancellation the list holds the columns found so far.
        /// </summary>
        public override void DetectColumns(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker bw = null;
            if (sender != null)
            {
                bw = (BackgroundWorker)sender;
            }
            e.Result = new List<RHColumnData>();
            if (Connect())
            {
                int[] columnIDs = com.FoundHardware();
                int progress = 0;
                foreach (int columnID in columnIDs)
                {
                    // Each ID that FoundHardware reports is selected before it is tested. This is
                    // what loads icMAC for the read below.
                    SelectedIC = columnID;
                    progress++;
                    if (bw != null)
                    {
                        if (bw.CancellationPending)
                        {
                            Close();
                            return;
                        }
                        // Dividing by the ID count plus one keeps the bar below 100 inside the
                        // loop. With 3 IDs it reports 25, 50 and 75.
                        int progressBar = progress * 100 / (columnIDs.Length + 1);
                        string countText = "";
                        // The count is of columns already added, so it describes the IDs before
                        // the one now being tested.
                        int count = ((List<RHColumnData>)e.Result).Count;
                        if (count == 1)
                        {
                            countText = count + " Column detected. ";
                        }
                        else if (count > 1)
                        {
                            countText = count + " Columns detected. ";
                        }
                        bw.ReportProgress(progressBar, countText + "Testing ID " + columnID);
                    }
                    // On single-device ports every reported ID passes this check. On discovery
                    // ports a device that is not present is skipped and not listed at all.
                    if (columnExists())
                    {
                        byte[] result;
                        // A column that answers the read is listed as compatible. If its data does
                        // not decode, it still gets Identifier 0.
                        if (readHardwareData(icMAC, 0, false, out result))
                        {
                            RHColumnData columnData = new RHColumnData();
                            columnData.IsCompatible = true;
                            columnData.HardwareID = columnID;
                            columnData.COMPort = Port;
                            if (!columnData.LoadFromHardwareData(result))
                            {
                                columnData.Identifier = 0;
                            }
                            ((List<RHColumnData>)e.Result).Add(columnData);
                        }
                        else
                        {
                            // A column that exists but fails the read is still listed, marked
                            // incompatible with Identifier 0.
                            RHColumnData columnData = new RHColumnData();
                            columnData.Identifier = 0;
                            columnData.IsCompatible = false;
                            columnData.HardwareID = columnID;
                            columnData.COMPort = Port;
                            ((List<RHColumnData>)e.Result).Add(columnData);
                        }
                    }
                }
                Close();
                return;
            }
        }
        /// <summary>
        /// Makes no hardware traffic: it returns an empty string and closes the shared connection.
        /// </summary>
        public override void PrepareForCanvas(object sender, DoWorkEventArgs e)
        {
            e.Result = "";
            Close();
        }

        /// <summary>
        /// e.Argument layout: [0] the column, [1] whether FP data is written, then an optional [2]
        /// that is either a destination MAC string or the BW3 flag, and an optional [3] BW3 flag
        /// that overrides [2]. For example {col, true, mac, true} writes to mac with BW3 encoding,
        /// while {col, false, true} writes to selectedMAC with BW3 encoding.
        /// </summary>
        public override void WriteColumn(object sender, DoWorkEventArgs e)
        {
            BackgroundWorker bw = null;
            if (sender != null)
            {
                bw = (BackgroundWorker)sender;
            }
            if (Connect())
            {
                object[] data = (object[])e.Argument;
                BeamWare2.Objects.RHColumn col = (BeamWare2.Objects.RHColumn)data[0];
                bool forAllLobes = (bool)data[1];
                bool useBW3 = false;
                SelectedIC = col.HardwareID;
                // The default destination is the MAC left by the selection just made, or the MAC
                // set earlier through icMAC on single-device ports.
                string destinationMAC = selectedMAC;
                if (data.Length > 2)
                {
                    if (data[2] is string)
                    {
                        destinationMAC = (string)data[2];
                    }
                    else if (data[2] is bool)
                    {
                        useBW3 = (bool)data[2];
                    }
                    if (data.Length > 3)
                    {
                        useBW3 = (bool)data[3];
                    }
                }
                byte colByte = ColumnByte(col.HardwareID);
                // The heading names the array, or the column's identifier when the column is in no
                // array. It shows selectedMAC even when destinationMAC differs.
                if (bw != null) bw.ReportProgress(-1, "  Writing to \"" + (col.Array == null ? col.IdentifierStr : col.Array.Description) + "\" (" + selectedMAC + ")");
                if (bw != null) bw.ReportProgress(5, "Writing to Column " + colByte + Environment.NewLine + "[" + destinationMAC + "]");
                if (columnExists())
                {
                    try
                    {
                        byte[] wholeData;
                        byte[] extraData;
                        byte[] FPData;
                        // All three buffers are encoded under one lock on the column, so code that
                        // also locks it cannot change the column between encodings.
                        lock (col)
                        {
                            wholeData = col.OfflineData.Encode(useBW3);
                            // A column in no array gets blank extra data (as a column never written holds).
                            extraData = col.Array != null ? col.Array.EncodeExtra(useBW3) : Enumerable.Repeat((byte)0xFF, 128).ToArray();
                            FPData = col.OfflineData.EncodeFP();
                        }
                        // A Pre-EQ made only of NaN or infinite values aborts before anything is
                        // written. The message box is shown from the worker's thread.
                        if (col.Array != null && col.Array.PreEQ != null)
                        {
                            if (AllNaNs(col.Array.PreEQ))
                            {
                                System.Windows.Forms.MessageBox.Show("There was an error creating the Pre-EQ data for your setup. Please check your settings and try again.");
                                e.Result = false;
                                Close();
                                return;
                            }
                        }
                        // bad starts at 1 so the loop runs at least once, for at most three
                        // attempts. A failed read keeps bad above zero and so also triggers
                        // another attempt. After three failed attempts control falls through to
                        // Close and a false result.
                        int bad = 1;
                        for (byte repetition = 0; repetition < 3 && bad > 0; repetition++)
                        {
                            if (bw != null) bw.ReportProgress(10, "Writing to Column " + colByte + Environment.NewLine + "[" + destinationMAC + "]");
                            int timeout = com.WriteTimeout;
                            com.WriteHardwareData(destinationMAC, colByte, wholeData); //Writes override data
                            if (bw != null) bw.ReportProgress(20, "Writing to Column " + colByte + Environment.NewLine + "[" + destinationMAC + "]");
                            com.WriteHardwareExtraData(destinationMAC, colByte, extraData);
                            if (forAllLobes)
                                com.WriteHardwareFPData(destinationMAC, colByte, FPData);
                            // Closing resets selectedIC, so after reopening, the SelectedIC
                            // assignment sends the hardware ID again and, on discovery ports,
                            // reloads selectedMAC before the read-back.
                            Close();
                            Connect();
                            SelectedIC = col.HardwareID;
                            byte[] readDataBuffer = null;
                            byte[] readExtraBuffer = null;
                            byte[] readFPBuffer = null;
                            if (bw != null) bw.ReportProgress(90, "Verifying Data for Column " + colByte + Environment.NewLine + "[" + destinationMAC + "]");
                            bool gotFPData = true;
                            // Without forAllLobes gotFPData stays true, and the check depends only
                            // on the weight and extra-data reads.
                            if (forAllLobes) gotFPData = readHardwareFPData(destinationMAC, colByte, out readFPBuffer);
                            if (readHardwareData(destinationMAC, colByte, useBW3, out readDataBuffer) &&
                                readHardwareExtraData(destinationMAC, colByte, useBW3, out readExtraBuffer) && gotFPData)
                            {
                                if (bw != null) bw.ReportProgress(95, "Verifying Data for Column " + colByte + Environment.NewLine + "[" + destinationMAC + "]");
                                bad = 0;
                                // Compares both buffers at the same index up to the shorter of
                                // wholeData and extraData. For example, with 128 bytes in each,
                                // all 128 positions of both are compared. Each mismatching
                                // position adds one to bad.
                                for (int i = 0; i < wholeData.Length && i < extraData.Length; i++)
                                {
                                    if (wholeData[i] != readDataBuffer[i] || extraData[i] != readExtraBuffer[i])
                                    {
                                        bad++;
                                    }
                                }
                                if (forAllLobes)
                                {
                                    for (int i = 0; i < FPData.Length; i++)
                                    {
                                        if (FPData[i] != readFPBuffer[i])
                                        {
                                            bad++;
                                        }
                                    }
                                }
                                // FIR data is only written after the weights verify. OnlineData is
                                // updated even when the FIR write returns false. A column in no
                                // array has no FIR data to write.
                                if (bad == 0)
                                {
                                    bool result = col.Array == null;
                                    if (col.Array != null)
                                    {
                                        // The FIR data is built from the lobes, the array type
                                        // index and the Pre-EQ. If it is all NaN or infinite, the
                                        // result is false even though the weights were already
                                        // written and verified.
                                        float[,] fir = RHCommunicationBase.getImpResponse(col.OfflineData.lobes, col.Array.ArrayTypeBeamWare1Index, col.Array.PreEQ);
                                        if (AllNaNs(fir))
                                        {
                                            System.Windows.Forms.MessageBox.Show("There was an error creating the FIR data for your setup. Please try again.");
                                            e.Result = false;
                                            Close();
                                            return;
                                        }
                                        // destinationMAC is passed on so the FIR data goes to the
                                        // same unit as the weights.
                                        DoWorkEventArgs firData = new DoWorkEventArgs(new object[] { fir, col, destinationMAC });
                                        result = WriteFIRData(sender, firData);
                                        DoWorkEventArgs sendNow = new DoWorkEventArgs(col);
                                    }
                                    // Marks the offline settings as the ones the column now holds.
                                    col.OnlineData = col.OfflineData;
                                    e.Result = result;
                                    Close();
                                    return;
                                }
                            }
                        }
                    }
                    catch
                    {
                        RaiseConnectionError("COM-Error. Cannot write to HWID " + SelectedIC);
                    }
                }
                Close();
            }
            // Reached when the connection fails, the column does not exist, an exception occurs or
            // all three attempts fail.
            e.Result = false;
        }

        private bool AllZeroes(float[,] x)
        {
            for (int i = 0; i < x.Rank; i++)
            {
                for (int j = 0; j < x.Length / x.Rank; j++)
                {
                    if (x[i, j] != 0)
                        return false;
                }
            }
            return true;
        }

        /// <summary>
        /// True only for a non-empty array whose every value is NaN or ±infinity. A single finite
        /// value gives false, and an empty array gives false so it never aborts a write.
        /// </summary>
        private bool AllNaNs(float[,] x)
        {
            if (x.Length == 0) return false;
            for (int i = 0; i < x.GetLength(0); i++)
            {
                for (int j = 0; j < x.GetLength(1); j++)
                {
                    if (!float.IsNaN(x[i, j]) && !float.IsInfinity(x[i, j])) return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Same rule as the two-dimensional overload: non-empty and no finite value.
        /// </summary>
        private bool AllNaNs(float[] x)
        {
            if (x.Length == 0) return false;
            for (int i = 0; i < x.Length; i++)
            {
                if (!float.IsNaN(x[i]) && !float.IsInfinity(x[i])) return false;
            }
            return true;
        }

        /// <summary>
        /// e.Argument layout: [0] the FIR matrix, [1] the column, and an optional [2] MAC string.
        /// Produces 8 lobes × 501 taps × 3 bytes = 12024 bytes in lobe then tap order and hands
        /// them to IconyxCom in one call.
        /// </summary>
        public bool WriteFIRData(object sender, DoWorkEventArgs e)
        {
            float[,] fir = (float[,])((object[])e.Argument)[0];
            BeamWare2.Objects.RHColumn col = (BeamWare2.Objects.RHColumn)((object[])e.Argument)[1];
            // An optional third argument names the unit to write to; without it the selected unit is written.
            string mac = ((object[])e.Argument).Length > 2 ? (string)((object[])e.Argument)[2] : selectedMAC;
            BackgroundWorker bw = null;
            if (sender != null)
            {
                bw = (BackgroundWorker)sender;
            }
            List<byte> orderedData = new List<byte>();
            byte colByte = ColumnByte(col.HardwareID);
            for (int lobe = 0; lobe < 8; lobe++)
            {
                // Progress is reported per lobe as 0, 12, 25, 37, 50, 62, 75 and 87.
                if (bw != null) { bw.ReportProgress(lobe * 100 / 8, "Writing FIR Data to Column " + colByte + Environment.NewLine + "[" + mac + "]"); }
                string address = (lobe < 4) ? "B2" : "B4";
                int baseAddress = 0x40400 + (lobe % 4) * 501;
                for (int tap = 0; tap < 501; tap++)
                {
                    tribyte tAddress = new tribyte(baseAddress + tap);
                    string fullAddress = address + tAddress.ToString();
                    // The row is lobe + (PosInArray − 1) × 8, so position 1 uses rows 0 to 7 and
                    // position 2 uses rows 8 to 15. Each tap is scaled by 2^23 and rounded, so 0.5
                    // becomes 4194304.
                    tribyte fullValue = new tribyte((int)Math.Round(fir[lobe + (col.PosInArray - 1) * 8, tap] * Math.Pow(2, 23)));

                    orderedData.Add(fullValue.b1);
                    orderedData.Add(fullValue.b2);
                    orderedData.Add(fullValue.b3);
                }
            }
            return com.WriteFIRData(mac, colByte, orderedData.ToArray(), bw);
        }

        /// <summary>
        /// e.Argument layout: [0] the preset number as a byte, [1] the column, [2] whether FP data
        /// is written, and an optional [3] BW3 flag. The column must belong to an array, because
        /// its Array is used without a null check.
        /// </summary>
        public override void WriteColumnPreset(object sender, DoWorkEventArgs e)
        {
            object[] data = (object[])e.Argument;
            byte presetNo = (byte)data[0];
            int shownPreset = presetNo;
            BackgroundWorker bw = null;
            if (sender != null)
            {
                bw = (BackgroundWorker)sender;
            }
            if (Connect())
            {
                BeamWare2.Objects.RHColumn col = (BeamWare2.Objects.RHColumn)data[1];
                bool forAllLobes = (bool)data[2];
                bool useBW3 = (data.Length > 3) ? (bool)data[3] : false;

                // Only changes the preset number shown in progress text. ICLiveHybrid is tested
                // first because its name also contains ICL. Preset 23 shows as 3 on ICLiveHybrid
                // and as 33 on other ICL types.
                if (col.Array.ArrayTypeStr.Contains("ICLiveHybrid"))
                    shownPreset = presetNo % 10;
                else if (col.Array.ArrayTypeStr.Contains("ICL") && presetNo < 30)
                    shownPreset = presetNo + 10;

                // All writes and reads below go to selectedMAC, which this selection sets on
                // discovery ports. No other destination is accepted.
                SelectedIC = col.HardwareID;
                byte colByte = ColumnByte(col.HardwareID);
                if (columnExists())
                {
                    try
                    {
                        byte[] wholeData;
                        byte[] extraData;
                        byte[] FPData;
                        lock (col)
                        {
                            wholeData = col.OfflineData.Encode(useBW3);
                            extraData = col.Array.EncodeExtra(useBW3);
                            FPData = col.OfflineData.EncodeFP();
                        }
                        if (col.Array.PreEQ != null)
                        {
                            if (AllNaNs(col.Array.PreEQ))
                            {
                                System.Windows.Forms.MessageBox.Show("There was an error creating the Pre-EQ data for your preset. Please check your settings and try again.");
                                e.Result = false;
                                Close();
                                return;
                            }
                        }
                        int bad = 1;
                        // Same retry rule as WriteColumn: up to three attempts while a read fails
                        // or a byte differs.
                        for (byte repetition = 0; repetition < 3 && bad > 0; repetition++)
                        {
                            int timeout = com.WriteTimeout;
                            if (bw != null) bw.ReportProgress(-1, "Writing Preset " + shownPreset + " to \"" + col.Array.Description + "\" (" + selectedMAC + ")");
                            if (bw != null) bw.ReportProgress(0, "Writing to Column " + colByte + ", Preset " + shownPreset + Environment.NewLine + "[" + selectedMAC + "]");
                            //purge programming in the pressets before writing
                            com.EraseFIRSector(selectedMAC, colByte, presetNo, true);
                            // Presets 10 to 29 are also erased and written at presetNo + 10, so 12
                            // is mirrored to 22 and 29 to 39. Every later step repeats for that
                            // second preset.
                            if (presetNo >= 10 && presetNo < 30) com.EraseFIRSector(selectedMAC, colByte, (byte)(presetNo + 10), true);
                            if (bw != null) bw.ReportProgress(10, "Writing to Column " + colByte + ", Preset " + shownPreset + Environment.NewLine + "[" + selectedMAC + "]");
                            //write preset weights
                            com.WriteHardwareData(selectedMAC, colByte, presetNo, wholeData);
                            if (presetNo >= 10 && presetNo < 30) com.WriteHardwareData(selectedMAC, colByte, (byte)(presetNo + 10), wholeData);
                            if (bw != null) bw.ReportProgress(20, "Writing to Column " + colByte + ", Preset " + shownPreset + Environment.NewLine + "[" + selectedMAC + "]");
                            //extra bytes
                            com.WriteHardwareExtraData(selectedMAC, colByte, presetNo, extraData);
                            if (forAllLobes) com.WriteHardwareFPData(selectedMAC, colByte, presetNo, FPData);
                            if (presetNo >= 10 && presetNo < 30)
                            {
                                com.WriteHardwareExtraData(selectedMAC, colByte, (byte)(presetNo + 10), extraData);
                                if (forAllLobes) com.WriteHardwareFPData(selectedMAC, colByte, (byte)(presetNo + 10), FPData);
                            }
                            // Reconnecting resets selectedIC, so the next assignment sends the
                            // hardware ID again before verification.
                            Close();
                            Connect();
                            SelectedIC = col.HardwareID;
                            byte[] readDataBuffer = null;
                            byte[] readExtraBuffer = null;
                            byte[] readFPBuffer = null;
                            if (bw != null) bw.ReportProgress(90, "Verifying Data for Column " + colByte + ", Preset " + shownPreset + Environment.NewLine + "[" + selectedMAC + "]");
                            bool gotFPData = true;
                            // The preset read helpers use icMAC, which is the same field as
                            // selectedMAC.
                            if (forAllLobes) gotFPData = readPresetHardwareFPData(colByte, presetNo, out readFPBuffer);
                            if (readPresetHardwareData(colByte, presetNo, useBW3, out readDataBuffer) &&
                                readPresetHardwareExtraData(colByte, presetNo, useBW3, out readExtraBuffer) && gotFPData)
                            {
                                if (bw != null) bw.ReportProgress(95);
                                bad = 0;
                                for (int i = 0; i < wholeData.Length && i < extraData.Length; i++)
                                {
                                    if (wholeData[i] != readDataBuffer[i] || extraData[i] != readExtraBuffer[i])
                                    {
                                        bad++;
                                    }
                                }
                                if (forAllLobes)
                                {
                                    for (int i = 0; i < FPData.Length; i++)
                                    {
                                        if (FPData[i] != readFPBuffer[i])
                                        {
                                            bad++;
                                        }
                                    }
                                }
                                // The mirrored preset is read back and compared the same way, and
                                // its mismatches add to the same counter.
                                if (presetNo >= 10 && presetNo < 30)
                                {
                                    readPresetHardwareData(colByte, (byte)(presetNo + 10), useBW3, out readDataBuffer);
                                    readPresetHardwareExtraData(colByte, (byte)(presetNo + 10), useBW3, out readExtraBuffer);
                                    if (forAllLobes) readPresetHardwareFPData(colByte, (byte)(presetNo + 10), out readFPBuffer);
                                    for (int i = 0; i < wholeData.Length && i < extraData.Length; i++)
                                    {
                                        if (wholeData[i] != readDataBuffer[i] || extraData[i] != readExtraBuffer[i])
                                        {
                                            bad++;
                                        }
                                    }
                                    if (forAllLobes)
                                    {
                                        for (int i = 0; i < FPData.Length; i++)
                                        {
                                            if (FPData[i] != readFPBuffer[i])
                                            {
                                                bad++;
                                            }
                                        }
                                    }
                                }
                                if (bad == 0)
                                {
                                    // result starts false, unlike WriteColumn, so it becomes true
                                    // only through a successful FIR write.
                                    bool result = false;
                                    if (col.Array != null)
                                    {
                                        float[,] fir = RHCommunicationBase.getImpResponse(col.OfflineData.lobes, col.Array.ArrayTypeBeamWare1Index, col.Array.PreEQ);
                                        if (AllNaNs(fir))
                                        {
                                            System.Windows.Forms.MessageBox.Show("There was an error creating the FIR data for your preset. Please try again.");
                                            e.Result = false;
                                            Close();
                                            return;
                                        }
                                        DoWorkEventArgs firData = new DoWorkEventArgs(new object[] { fir, col, presetNo });
                                        // Presets 10 to 29 split their FIR rows over two presets
                                        // in WriteAllPresetData. Other presets take one column's
                                        // rows in WritePresetData.
                                        result = (presetNo >= 10 && presetNo < 30) ? WriteAllPresetData(sender, firData) : WritePresetData(sender, firData);
                                    }
                                    e.Result = result;
                                    Close();
                                    return;
                                }
                            }
                        }
                    }
                    catch (System.Exception r)
                    {
                        RaiseConnectionError("COM-Error. Cannot write preset to HWID " + SelectedIC + ": " + r.Message);
                    }
                }
                Close();
            }
            e.Result = false;
        }

        /// <summary>
        /// e.Argument layout: [0] the FIR matrix, [1] the column, [2] the preset byte. Queues 8 ×
        /// 501 = 4008 seven-byte records, each an address followed by a value, and writes them to
        /// selectedMAC as one preset.
        /// </summary>
        public bool WritePresetData(object sender, DoWorkEventArgs e)
        {
            object[] response = (object[])e.Argument;
            float[,] fir = (float[,])response[0];
            BeamWare2.Objects.RHColumn col = (BeamWare2.Objects.RHColumn)response[1];
            byte presetNo = (byte)response[2];

            byte colByte = ColumnByte(col.HardwareID);
            BackgroundWorker bw = null;
            if (sender != null)
            {
                bw = (BackgroundWorker)sender;
            }
            Queue<byte[]> presetData = new Queue<byte[]>();
            for (int lobe = 0; lobe < 8; lobe++)
            {
                // Per-lobe progress is refined every 50 taps as 12.5 × (lobe + tap/501). Lobe 2 at
                // tap 250 reports 31.
                if (bw != null) bw.ReportProgress(lobe * 100 / 8, "Preparing Preset FIR Data to Column " + colByte + Environment.NewLine + "[" + selectedMAC + "]");
                // Lobes 0 to 3 take prefix B2 and lobes 4 to 7 take prefix B4. Within each group a
                // lobe gets its own block of 501 addresses from 0x40400, so lobe 5 starts at
                // 0x405F5.
                string address = (lobe < 4) ? "B2" : "B4";
                int baseAddress = 0x40400 + (lobe % 4) * 501;
                for (int tap = 0; tap < 501; tap++)
                {
                    if (bw != null && tap % 50 == 0)
                    {
                        bw.ReportProgress((int)Math.Round(12.5 * (lobe + tap / 501f)), "Preparing Preset FIR Data to Column " + colByte + Environment.NewLine + "[" + selectedMAC + "]");
                    }
                    tribyte tAddress = new tribyte(baseAddress + tap);
                    string fullAddress = address + tAddress.ToString();
                    // The row is offset by the column's position in the array, as in WriteFIRData.
                    tribyte fullValue = new tribyte((int)Math.Round(fir[lobe + (col.PosInArray - 1) * 8, tap] * Math.Pow(2, 23)));
                    presetData.Enqueue(createFIRBuffer(fullAddress, fullValue.ToString()));
                }
            }
            if (bw != null)
            {
                // Presets 10 to 29 are labelled as presetNo + 10 unless the array type contains
                // ICLiveHybrid, which shows presetNo modulo 10.
                string presetText = (presetNo >= 10 && presetNo < 30) ? (presetNo + 10).ToString() : presetNo.ToString();
                if (col.Array.ArrayTypeStr.Contains("ICLiveHybrid")) presetText = (presetNo % 10).ToString();
                bw.ReportProgress(-1, "Writing Preset " + presetText + " to \"" + col.Array.Description + "\" [" + selectedMAC + "]");
            }
            return com.WritePresetFIRData(selectedMAC, colByte, presetNo, presetData, bw);
        }
        /// <summary>
        /// Writes rows 0 to 7 of the FIR matrix to presetNo and rows 8 to 15 to presetNo + 10,
        /// without offsetting by PosInArray. The matrix therefore needs at least 16 rows of 501
        /// taps. For preset 12, rows 0 to 7 go to 12 and rows 8 to 15 go to 22.
        /// </summary>
        public bool WriteAllPresetData(object sender, DoWorkEventArgs e)
        {
            object[] response = (object[])e.Argument;
            float[,] fir = (float[,])response[0];
            BeamWare2.Objects.RHColumn col = (BeamWare2.Objects.RHColumn)response[1];
            byte presetNo = (byte)response[2];

            BackgroundWorker bw = null;
            if (sender != null)
            {
                bw = (BackgroundWorker)sender;
            }
            Queue<byte[]> firstHalf = new Queue<byte[]>();
            Queue<byte[]> secondHalf = new Queue<byte[]>();
            byte colByte = ColumnByte(col.HardwareID);
            for (int lobe = 0; lobe < 8; lobe++)
            {
                if (bw != null) bw.ReportProgress(lobe * 100 / 8, "Preparing Preset FIR Data for Column " + colByte + Environment.NewLine + "[" + selectedMAC + "]");
                string address = (lobe < 4) ? "B2" : "B4";
                int baseAddress = 0x40400 + (lobe % 4) * 501;
                for (int tap = 0; tap < 501; tap++)
                {
                    if (bw != null && tap % 50 == 0)
                    {
                        bw.ReportProgress((int)Math.Round(12.5 * (lobe + tap / 501f)), "Preparing Preset FIR Data for Column " + colByte + Environment.NewLine + "[" + selectedMAC + "]");
                    }
                    tribyte tAddress = new tribyte(baseAddress + tap);
                    string fullAddress = address + tAddress.ToString();
                    tribyte fullValue = new tribyte((int)Math.Round(fir[lobe, tap] * Math.Pow(2, 23)));
                    firstHalf.Enqueue(createFIRBuffer(fullAddress, fullValue.ToString()));
                }
            }
            // The second pass repeats the same address layout for rows 8 to 15, so both presets
            // use identical addresses.
            for (int lobe = 0; lobe < 8; lobe++)
            {
                if (bw != null) bw.ReportProgress(lobe * 100 / 8, "Preparing Preset FIR Data for Column " + colByte + Environment.NewLine + "[" + selectedMAC + "]");
                string address = (lobe < 4) ? "B2" : "B4";
                int baseAddress = 0x40400 + (lobe % 4) * 501;
                for (int tap = 0; tap < 501; tap++)
                {
                    if (bw != null && tap % 50 == 0)
                    {
                        bw.ReportProgress((int)Math.Round(12.5 * (lobe + tap / 501f)), "Preparing Preset FIR Data for Column " + colByte + Environment.NewLine + "[" + selectedMAC + "]");
                    }
                    tribyte tAddress = new tribyte(baseAddress + tap);
                    string fullAddress = address + tAddress.ToString();
                    tribyte fullValue = new tribyte((int)Math.Round(fir[lobe + 8, tap] * Math.Pow(2, 23)));
                    secondHalf.Enqueue(createFIRBuffer(fullAddress, fullValue.ToString()));
                }
            }
            string presetText = (presetNo >= 10 && presetNo < 30) ? (presetNo + 10).ToString() : presetNo.ToString();
            if (col.Array.ArrayTypeStr.Contains("ICLiveHybrid")) presetText = (presetNo % 10).ToString();
            if (bw != null) bw.ReportProgress(-1, "Writing Preset " + presetText + " to \"" + col.Array.Description +
                "\" (" + selectedMAC + ")");
            // The second preset is written only if the first write returns true.
            return com.WritePresetFIRData(selectedMAC, colByte, presetNo, firstHalf, bw) &&
                com.WritePresetFIRData(selectedMAC, colByte, (byte)(presetNo + 10), secondHalf, bw);
        }

        /// <summary>
        /// Sends to selectedMAC without calling Connect first.
        /// </summary>
        public override void BringUnitsAlive()
        {
            com.BringUnitsAlive(selectedMAC);
        }

        /// <summary>
        /// Opens only when the connection is closed. A fresh open resets selectedIC and raises
        /// Connected, while an open that is already in place raises nothing. Open errors become a
        /// connection error event, and the return value is whether the port is open afterwards.
        /// </summary>
        public override bool Connect()
        {
            if (!com.IsOpen)
            {
                try
                {
                    com.Open();
                    selectedIC = -1;
                    RaiseConnectionChanged("Connected");
                }
                catch
                {
                    RaiseConnectionError("Error connecting to " + com.PortName + "!");
                }
            }
            return com.IsOpen;
        }

        /// <summary>
        /// Always clears the selection and raises Disconnected, even when the port was already
        /// closed. Returns true when the port reports closed.
        /// </summary>
        public override bool Close()
        {
            selectedIC = -1;
            com.Close();
            RaiseConnectionChanged("Disconnected");
            return !com.IsOpen;
        }

        public override bool IsConnected
        {
            get
            {
                return com.IsOpen;
            }
        }

        /// <summary>
        /// Sends a six-byte request of two command bytes and the four address bytes. It polls every
        /// 1 ms until the output buffer drains, then reads three bytes. A closed port gives false
        /// with zeroed bytes. An exception gives false with whatever bytes were already read.
        /// </summary>
        private static bool readFromModule(byte a1, byte a2, byte a3, byte a4, out byte[] result)
        {
            result = new byte[3];
            try
            {
                if (com.IsOpen)
                {
                    byte[] message = new byte[] { 0x2A, 0x52, a1, a2, a3, a4 };
                    com.Write(message, 0, message.Length);
                    while (com.BytesToWrite > 0)
                    {
                        System.Threading.Thread.Sleep(1);
                    }
                    result[0] = (byte)com.ReadByte();
                    result[1] = (byte)com.ReadByte();
                    result[2] = (byte)com.ReadByte();
                    return true;
                }
            }
            catch (Exception)
            {
            }
            return false;
        }

        /// <summary>
        /// An address that is not eight characters gives false with three zero bytes and sends
        /// nothing.
        /// </summary>
        private static bool readFromModule(string address, out byte[] result)
        {
            if ((address.Length != 8))
            {
                result = new byte[3];
                return false;
            }
            byte a1 = CALDATO.Commons.string2byte(address.Substring(0, 2));
            byte a2 = CALDATO.Commons.string2byte(address.Substring(2, 2));
            byte a3 = CALDATO.Commons.string2byte(address.Substring(4, 2));
            byte a4 = CALDATO.Commons.string2byte(address.Substring(6, 2));
            return readFromModule(a1, a2, a3, a4, out result);
        }
        
        /// <summary>
        /// Single-device ports always report the column as present. Discovery ports ask IconyxCom,
        /// which relies on the device selected last.
        /// </summary>
        private bool columnExists()
        {
            return !byDiscovery || com.ColumnExists();
        }
        /// <summary>
        /// Returns false when Connect fails. A reply of zero bytes is replaced by 128 zero bytes,
        /// so callers can index it as deep as the encoded 128-byte buffers.
        /// </summary>
        private bool readHardwareData(string mac, byte column, bool useBW3, out byte[] result)
        {
            result = new byte[128];
            if (!Connect()) return false;
            bool answer = com.ReadHardwareData(mac, column, useBW3, out result);
            if (result.Length == 0) result = new byte[128];
            return true;
        }
        /// <summary>
        /// As readHardwareData, but FP data uses a 256-byte fallback.
        /// </summary>
        private bool readHardwareFPData(string mac, byte column, out byte[] result)
        {
            result = new byte[256];
            if (!Connect()) return false;
            bool answer = com.ReadHardwareFPData(mac, column, out result);
            if (result.Length == 0) result = new byte[256];
            return true;
        }

        private bool readHardwareExtraData(string mac, byte column, bool useBW3, out byte[] result)
        {
            result = new byte[128];
            if (!Connect()) return false;
            bool answer = com.ReadHardwareExtraData(mac, column, useBW3, out result);
            if (result.Length == 0) result = new byte[128];
            return true;
        }
        /// <summary>
        /// Reads a stored preset from the device named by icMAC and passes true as the final
        /// IconyxCom argument. An empty reply is again padded to 128 zero bytes.
        /// </summary>
        private bool readPresetHardwareData(byte column, byte preset, bool useBW3, out byte[] result)
        {
            result = new byte[128];
            if (!Connect()) return false;
            bool answer = com.ReadHardwareData(icMAC, column, preset, useBW3, out result, true);
            if (result.Length == 0) result = new byte[128];
            return true;
        }
        private bool readPresetHardwareExtraData(byte column, byte preset, bool useBW3, out byte[] result)
        {
            result = new byte[128];
            if (!Connect()) return false;
            bool answer = com.ReadHardwareExtraData(icMAC, column, preset, useBW3, out result, true);
            if (result.Length == 0) result = new byte[128];
            return true;
        }
        /// <summary>
        /// As the other preset reads, with the 256-byte FP fallback.
        /// </summary>
        private bool readPresetHardwareFPData(byte column, byte preset, out byte[] result)
        {
            result = new byte[256];
            if (!Connect()) return false;
            bool answer = com.ReadHardwareFPData(icMAC, column, preset, out result, true);
            if (result.Length == 0) result = new byte[256];
            return true;
        }
    }
}
