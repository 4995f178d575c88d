/*
 * Base class for talking to column hardware. Its virtual members return fixed defaults: success
 * flags, an empty column list, a null column, and an OK state at 99 °F. A derived class can
 * override any of them. Its static helpers turn a column's lobes into an FIR impulse response, or
 * into a level headroom in dB. They load one filter file per lobe, add the pre-EQ and high-pass
 * curves in place, and pass the filters with the box's source positions to RHFilterDLLHelper.
 * WriteData and WritePreset run as BackgroundWorker DoWork handlers: they call the per-column
 * virtual writer for each column, build a text report, and raise connection events on the UI
 * thread through myLabel.
 */
using System;
using System.Collections.Generic;
using BeamWare2.Objects;
using System.ComponentModel;
using System.Windows.Forms;
using BwBase.Acoustics;
using BwBase.BeamWare1;
using BwBase.BeamWare2.Communication;
using BeamWare1;

namespace BeamWare2.Communication
{
    public class RHCommunicationBase
    {
        // Members
        private string port;
        /// <summary>
        /// RaiseConnectionChanged and RaiseConnectionError use this label only to test
        /// InvokeRequired and to BeginInvoke onto the label's thread; the constructor creates it.
        /// </summary>
        protected Label myLabel;
        
        public int FirstID = 0x0;
        public int LastID = 0x0ff;

        public RHCommunicationBase()
        {
            myLabel = new Label();
        }

        public virtual void DoFirmwareBugfix()
        {
        }

        /// <summary>
        /// Default DoWork handler: e.Result is an empty List&lt;RHColumnData&gt;, so a caller
        /// casting the result sees no columns rather than null.
        /// </summary>
        public virtual void DetectColumns(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            e.Result = new List<RHColumnData>();
            return;
        }

        public virtual RHColumnData DetectColumnAt(Int32 hwid)
        {
            return null;
        }

        /// <summary>
        /// Default ignores hwid and always reports OK, with 99 as the temperature.
        /// </summary>
        public virtual void GetColumnState(Int32 hwid, out ICConditionState state, out Int32 tempFahrenheit)
        {
            tempFahrenheit = 99;
            state = ICConditionState.OK;
            return;
        }

        /// <summary>
        /// Default sets an empty string as the worker result.
        /// </summary>
        public virtual void PrepareForCanvas(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            e.Result = "";
            return;
        }

        /// <summary>
        /// Default reports connected without checking any port.
        /// </summary>
        public virtual bool IsConnected
        {
            get 
            {
                return true; 
            }
        }

        //---------------------------------------------------------------------------------------------------------
        // RHGraphical1, RHPreset1 and RHReleaseFilterWindow1 depend too much on functionality and data from BeamWare1
        // so anything else dependent from them must remain here
        //---------------------------------------------------------------------------------------------------------
        public static float[,] getImpResponse(List<RHColumnDataLobe> lobes, Int32 arrayTypeBW1index, float[] preeq)
        {
            // Builds one FilterDataContainer per lobe, in lobe order. Each filter file supplies
            // one power value per source, plus 31-band level and phase rows. The pre-EQ is always
            // passed on here, but applyPreEqToFilterLevel ignores it unless it has 31 entries. A
            // negative HighPassFrequencyIndex means no high-pass.
            List<BwBase.BeamWare1.FilterDataContainer> lobeFilters = new List<BwBase.BeamWare1.FilterDataContainer>();
            for (int i = 0; i < lobes.Count; i++)
            {
                // load filter file of lobe
                string FilterFile = SingleLobeParameter.getFilterFileName(arrayTypeBW1index, lobes[i].LobeSize, lobes[i].BeamCenter);
                float[,] Filterlevel = new float[DCCReader.DCCSources[arrayTypeBW1index], 31];
                float[,] Filterphase = new float[DCCReader.DCCSources[arrayTypeBW1index], 31];
                float[] Filterpower = new float[DCCReader.DCCSources[arrayTypeBW1index]];
                LobeParameter.loadFilterFromFile(FilterFile, ref Filterpower, ref Filterlevel, ref Filterphase);
                applyPreEqToFilterLevel(ref Filterlevel, preeq);
                if (lobes[i].HighPassFrequencyIndex >= 0)
                {
                    applyHighPassFilter(BeamWare1.SBTools.Frequency[lobes[i].HighPassFrequencyIndex], ref Filterlevel, ref Filterphase);
                }
                lobeFilters.Add(new FilterDataContainer(Filterpower, Filterphase, Filterlevel));
            }
            // prepare box infos for DLL
            Int32 arrayCenterCount = DCCReader.DCCCenters[arrayTypeBW1index];
            // One position per source, indexed like the rows of each lobe's filter arrays.
            Int32 sourceCount = DCCReader.DCCSources[arrayTypeBW1index];
            Point3D[] pos = new Point3D[sourceCount];
            BoxType bt = BeamWare1.Katalog.GetBoxTypeAt(arrayTypeBW1index);
            for (int i = 0; i < sourceCount; i++)
            {
                pos[i] = bt.getSourcePosition(i);
            }
            // The DLL helper takes the interface type, so the lobes are copied into a
            // List<IRHColumnDataLobe>.
            List<IRHColumnDataLobe> lobes_temp = new List<IRHColumnDataLobe>();
            for (int i = 0; i < lobes.Count; i++)
            {
                lobes_temp.Add(lobes[i]);
            }

            // Two passes: the first runs with a 0.0 offset to measure headroom with
            // GetMaxLevelOffsetFromFIR, and the second feeds that dB value back in, so the
            // returned response is computed with the level offset applied.
            float[,] imp = BwBase.BeamWare1.RHFilterDLLHelper.getImpResponse(lobes_temp, arrayCenterCount, pos, lobeFilters, arrayTypeBW1index, 0.0);
            double max = GetMaxLevelOffsetFromFIR(imp);

            imp = BwBase.BeamWare1.RHFilterDLLHelper.getImpResponse(lobes_temp, arrayCenterCount, pos, lobeFilters, arrayTypeBW1index, max);
            max = GetMaxLevelOffsetFromFIR(imp);
            return imp;
        }
        public static void applyPreEqToFilterLevel(ref float[,] filterlevel, float[] preeq)
        {
            // The pre-EQ is a 31-band dB curve added to every source row of the level array; null
            // or any other length leaves the levels unchanged. Example: preeq[5] = -3 lowers band
            // 5 by 3 dB for all sources.
            if ((preeq != null) && (preeq.Length == 31))
            {
                for (int j = 0; j < filterlevel.GetLength(0); j++)
                {
                    for (int f = 0; f < 31; f++)
                    {
                        filterlevel[j, f] += preeq[f];
                    }         
                }
            }
        }
        public static void applyHighPassFilter(float highPassFrequency, ref float[,] filterlevel, ref float[,] filterphase)
        {
            double[] level = null;
            double[] phase = null;
            // The returned level and phase are added band by band to every source row, so both
            // arrays need at least filterlevel.GetLength(1) entries, which is 31 for the filters
            // built in this class.
            Acoustics.CalculateTransferFunction(highPassFrequency, out level, out phase); // outputs in dB
            for (int j = 0; j < filterlevel.GetLength(0); j++)
            {
                for (int f = 0; f < filterlevel.GetLength(1); f++)
                {
                    filterlevel[j, f] += (float)level[f];
                    filterphase[j, f] += (float)phase[f];
                }         
            }
        }
        /// <summary>
        /// Same as getMaxFIRScaling with no pre-EQ: the headroom of the raw lobe filters plus any
        /// high-pass.
        /// </summary>
        public static double getMaxFIRScalingWithoutPreEQ(List<RHColumnDataLobe> lobes, Int32 arrayTypeBW1index)
        {
            return getMaxFIRScaling(lobes, arrayTypeBW1index, null);
        }
        /// <summary>
        /// Headroom in dB of a single impulse-response pass at 0.0 offset. The filters are built as
        /// in getImpResponse, except that the pre-EQ is applied only when it is non-null.
        /// </summary>
        public static double getMaxFIRScaling(List<RHColumnDataLobe> lobes, Int32 arrayTypeBW1index, float[] preeq)
        {
            List<BwBase.BeamWare1.FilterDataContainer> lobeFilters = new List<BwBase.BeamWare1.FilterDataContainer>();
            for (int i = 0; i < lobes.Count; i++)
            {
                // load filter file of lobe
                string FilterFile = SingleLobeParameter.getFilterFileName(arrayTypeBW1index, lobes[i].LobeSize, lobes[i].BeamCenter);
                float[,] Filterlevel = new float[DCCReader.DCCSources[arrayTypeBW1index], 31];
                float[,] Filterphase = new float[DCCReader.DCCSources[arrayTypeBW1index], 31];
                float[] Filterpower = new float[DCCReader.DCCSources[arrayTypeBW1index]];
                LobeParameter.loadFilterFromFile(FilterFile, ref Filterpower, ref Filterlevel, ref Filterphase);
                if (preeq != null)
                {
                    applyPreEqToFilterLevel(ref Filterlevel, preeq);
                }
                if (lobes[i].HighPassFrequencyIndex >= 0)
                {
                    applyHighPassFilter(BeamWare1.SBTools.Frequency[lobes[i].HighPassFrequencyIndex], ref Filterlevel, ref Filterphase);
                }
                lobeFilters.Add(new FilterDataContainer(Filterpower, Filterphase, Filterlevel));
            }
            // prepare box infos for DLL
            Int32 arrayCenterCount = DCCReader.DCCCenters[arrayTypeBW1index];
            Int32 sourceCount = DCCReader.DCCSources[arrayTypeBW1index];
            Point3D[] pos = new Point3D[sourceCount];
            BoxType bt = BeamWare1.Katalog.GetBoxTypeAt(arrayTypeBW1index);
            for (int i = 0; i < sourceCount; i++)
            {
                pos[i] = bt.getSourcePosition(i);
            }
            List<IRHColumnDataLobe> lobes_temp = new List<IRHColumnDataLobe>();
            for (int i = 0; i < lobes.Count; i++)
            {
                lobes_temp.Add(lobes[i]);
            }

            float[,] imp = BwBase.BeamWare1.RHFilterDLLHelper.getImpResponse(lobes_temp, arrayCenterCount, pos, lobeFilters, arrayTypeBW1index, 0.0);
            return GetMaxLevelOffsetFromFIR(imp);
        }
        /// <summary>
        /// Returns the gain in dB that would bring the largest absolute FIR sample, over all
        /// cabinets and taps, to 0.99. Example: a peak of 1.98 gives 0.99/1.98 = 0.5, about -6.02
        /// dB; a peak of 0.099 gives +20 dB. An all-zero array gives positive infinity. An empty
        /// array leaves max at float.MinValue, so the ratio is negative and Log10 returns NaN.
        /// </summary>
        public static double GetMaxLevelOffsetFromFIR(float[,] firdata)
        {
            Int32 number_CABS = firdata.GetLength(0);
            Int32 FIRLength = firdata.GetLength(1);

            float max = float.MinValue;

            for (int i = 0; i < number_CABS; i++)
            {
                for (int j = 0; j < FIRLength; j++)
                {
                    if (Math.Abs(firdata[i, j]) > max)
                        max = Math.Abs(firdata[i, j]);
                }
            }

            double maxInputValue = 0.99;
            double scaleMin = maxInputValue / max;
            return 20.0 * Math.Log10(scaleMin);
        }     

        /// <summary>
        /// Plain stored value; the setter assigns only on change and raises no event. ToString
        /// returns it.
        /// </summary>
        public virtual string Port
        {
            set
            {
                if (port != value)
                {
                    port = value; 
                }
            }
            get
            {
                return port;
            }
        }

        //- Establish Connection to given port
        public virtual bool Connect()
        {
            return true;
        }
        public virtual bool Close()
        {
            return true;
        }

        //- Write Column
        public virtual void WriteColumn(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Default success result. WriteData casts e.Result to Boolean as the column's success
            // flag, so an override has to set a bool.
            e.Result = true;
        }

        //- Write Data to multiple Columns
        public virtual void WriteData(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Argument layout is [0] column list, [1] writeDSP, and [3] optional writePreEqEtc,
            // taken only when it is a bool; slot [2] is not read here. Each column is handed to
            // WriteColumn as [column, writeDSP, writePreEqEtc].
            object[] args = (object[])e.Argument;
            List<RHColumn> columns = (List<RHColumn>)args[0];
            bool writeDSP = (bool)args[1];
            bool writePreEqEtc = false;
            if (args.Length > 3)
            {
                if(args[3] is bool)
                    writePreEqEtc = (bool)args[3];
            }
            

            BackgroundWorker workerLocal;
            string sReply = "";
            DoWorkEventArgs e2 = null;
            bool allOK = true;

            // sender has to be the BackgroundWorker running this handler; progress and
            // cancellation are read from it.
            workerLocal = (BackgroundWorker)sender;


            {
                for (int i = 0; i < columns.Count; i++)
                {
                    // Cancellation stops at a column boundary. Columns already written stay
                    // written, and the finishing step after the loop still runs.
                    if (workerLocal.CancellationPending)
                    {
                        sReply += "Cancelled." + Environment.NewLine;
                        break;
                    }

                    if (workerLocal != null)
                        workerLocal.ReportProgress(-1, "  Writing to \"" + columns[i].Array.Description + "\", Column " + columns[i].HardwareID.ToString());

                    e2 = new DoWorkEventArgs(new object[] { columns[i], writeDSP, writePreEqEtc });
                    WriteColumn(sender, e2);
                    // allOK turns false on the first failed column and stays false; each column
                    // still gets its own line in the report.
                    allOK &= (Boolean)e2.Result;

                    if ((Boolean)e2.Result)
                        sReply += "Column " + columns[i].HardwareID.ToString() + " successfully written" + Environment.NewLine;
                    else
                        sReply += "Error writing to Column " + columns[i].HardwareID.ToString() + "!" + Environment.NewLine;
                }

            }
                // EEPROM storage runs only if every attempted column succeeded. It receives e2,
                // the arguments of the last column written, or null when the list was empty. Any
                // failure calls BringUnitsAlive instead.
                if (allOK)
                    StoreToEEPROM(sender, e2);
                else
                    BringUnitsAlive();

            e.Result = sReply;
        }

        public virtual void WriteColumnPreset(object sender, DoWorkEventArgs e)
        {
            // Default success result. WritePreset casts it to Boolean for its report, so an
            // override has to set a bool.
            e.Result = true;
        }

        public virtual void WritePreset(object sender, DoWorkEventArgs e)
        {
            // Argument layout is [0] preset (converted to byte), [1] column list, [2] optional
            // forAllLobes (write the focal points too) and [3] optional useBW3 (256-byte records),
            // the slots WriteColumnPreset reads.
            object[] args = (object[])e.Argument;
            // Convert.ToByte throws OverflowException for values outside 0 to 255.
            Byte preset = Convert.ToByte(args[0]);
            List<RHColumn> columns = (List<RHColumn>)args[1];
            bool forAllLobes = false;
            if (args.Length > 2)
                forAllLobes = (Boolean)args[2];
            bool useBW3 = false;
            if (args.Length > 3)
                useBW3 = (Boolean)args[3];

            BackgroundWorker workerLocal = (BackgroundWorker)sender;
            string sReply = "";

            for (int i = 0; i < columns.Count; i++)
            {
                if (workerLocal.CancellationPending)
                {
                    sReply += "Cancelled." + Environment.NewLine;
                    break;
                }

                if (workerLocal != null)
                {
                    // The preset number is adjusted for the progress text only; the byte passed to
                    // WriteColumnPreset is unchanged, and the type test uses columns[0] for every
                    // column. Example: preset 5 on an ICL type shows 15, preset 23 on a Hybrid
                    // type shows 3, and a type naming both turns 5 into 15 and then into 5.
                    int presetNumber = preset;
                    if (columns[0].Array.ArrayTypeStr.Contains("ICL") && preset < 30)
                        presetNumber += 10;
                    if (columns[0].Array.ArrayTypeStr.Contains("Hybrid"))
                        presetNumber %= 10;
                    workerLocal.ReportProgress(-1, "  Writing Preset " + presetNumber +" to \"" + columns[i].Array.Description + "\", Column " + columns[i].HardwareID.ToString());
                }

                // Unlike WriteData there is no overall success flag; per-column results only go
                // into the report.
                DoWorkEventArgs e2 = new DoWorkEventArgs(new object[] { preset, columns[i], forAllLobes, useBW3 });
                WriteColumnPreset(sender, e2);
                if ((Boolean)e2.Result)
                    sReply += "Column " + columns[i].HardwareID.ToString() + " successfully written" + Environment.NewLine;
                else
                    sReply += "Error writing to Column " + columns[i].HardwareID.ToString() + "!" + Environment.NewLine;
            }

            // Runs after every preset write, including after cancellation; nothing is stored to
            // EEPROM here.
            BringUnitsAlive();
            e.Result = sReply;
        }

        /// <summary>
        /// Default does nothing. WriteData calls it after any failed column, and WritePreset after
        /// every run.
        /// </summary>
        public virtual void BringUnitsAlive()
        {

        }

        /// <summary>
        /// Default does nothing. WriteData calls it only when all attempted columns succeeded,
        /// passing the last column's arguments, or null for an empty list.
        /// </summary>
        public virtual void StoreToEEPROM(object sender, DoWorkEventArgs e)
        {

        }

        //- Write FIR filters
        public virtual void WriteFIR(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            e.Result = true;
        }

        // sets the units to a presettable test tone sweep
        public virtual bool StartTestTone(RHColumnData column, float frequency, float loudness)
        {
            return true;
        }
        public virtual bool StopTestTone(RHColumnData column)
        {
            return true;
        }

        /// <summary>
        /// Builds a register address string. DSPs 0 to 3 get prefix B2 and the others B4, and
        /// within its group of four each DSP's base lies 501 above the previous one, counting from
        /// 0x40600. Example: iDSP 5 and iFIR 10 give B4 plus the tribyte for 0x40600 + 1*501 + 10 =
        /// 0x407FF.
        /// </summary>
        public static string GetAddressFor(int iDSP, int iFIR)
        {
            string sAdd = iDSP < 4 ? "B2" : "B4";
            int addrBase = 0x40600 + (iDSP % 4) * 501;
            tribyte add = new tribyte(addrBase + iFIR);
            return (sAdd + add.ToString());
        }

        public virtual bool StartTestTone(BeamWare2.Objects.RHArray array, float frequency, float loudness)
        {
            return true;
        }
        public virtual bool StopTestTone(BeamWare2.Objects.RHArray array)
        {
            return true;
        }

        /// <summary>
        /// Custom add/remove keep the handler chain in a private field, so the Raise methods can
        /// invoke it or marshal it as one delegate.
        /// </summary>
        private CALDATO.SBPropertyChangedEventHandler _ConnectionChanged;
        public event CALDATO.SBPropertyChangedEventHandler ConnectionChanged
        {
            add { _ConnectionChanged = (CALDATO.SBPropertyChangedEventHandler)System.Delegate.Combine(_ConnectionChanged, value); }
            remove { _ConnectionChanged = (CALDATO.SBPropertyChangedEventHandler)System.Delegate.Remove(_ConnectionChanged, value); }
        }
        /// <summary>
        /// Handlers receive the property name and this object. When called off the label's thread,
        /// the call is queued with BeginInvoke and returns before any handler runs; on that thread,
        /// handlers run synchronously. With no handlers nothing happens.
        /// </summary>
        protected void RaiseConnectionChanged(string property)
        {
            if (_ConnectionChanged != null)
            {
                if (myLabel.InvokeRequired)
                {
                    myLabel.BeginInvoke(new CALDATO.SBPropertyChangedEventHandler(_ConnectionChanged), new object[] { property, this });
                }
                else
                {
                    _ConnectionChanged(property, this);
                }
            }
        }
        private CALDATO.SBPropertyChangedEventHandler _ConnectionError;
        public event CALDATO.SBPropertyChangedEventHandler ConnectionError
        {
            add { _ConnectionError = (CALDATO.SBPropertyChangedEventHandler)System.Delegate.Combine(_ConnectionError, value); }
            remove { _ConnectionError = (CALDATO.SBPropertyChangedEventHandler)System.Delegate.Remove(_ConnectionError, value); }
        }
        /// <summary>
        /// Same dispatch as RaiseConnectionChanged, for the error event.
        /// </summary>
        protected void RaiseConnectionError(string property)
        {
            if (_ConnectionError != null)
            {
                if (myLabel.InvokeRequired)
                {
                    myLabel.BeginInvoke(new CALDATO.SBPropertyChangedEventHandler(_ConnectionError), new object[] { property, this });
                }
                else
                {
                    _ConnectionError(property, this);
                }
            }
        }

        public override string ToString()
        {
            return Port;
        }
    }
}
