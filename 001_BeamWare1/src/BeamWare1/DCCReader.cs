/*
 * Loads every speaker-curve file named in a fixed table into a flat array of doubles when
 * constructed, then returns typed views of one curve chosen by its table index. The static tables
 * are parallel, so entry i in each describes the same configuration. The constructor reads the
 * curves in that same order, so one index selects a curve's data together with its labels, counts
 * and filter names. Each curve array is a run of count-prefixed blocks: point coordinates, a
 * second coordinate block read by getSource, a one-value-per-source block, then per-source
 * max-SPL, level and phase tables. Every getter recomputes the block offsets from the stored
 * counts on each call.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Drawing;
using BeamWare2;

namespace BeamWare1 {
    public class DCCReader {

        /// <summary>
        /// dccs[x][y] beinhaltet Koordinaten der Lautsprecher.
        /// dccs[x][0 ] : Anzahl Punkte=Anzahl Lautsprecher in Kurve x
        /// dccs[x][2i] : x-Koordinate Lautsprecher #i in cm
        /// dccs[x][2i+1] : y-Koordinate Lautsprecher #i in cm
        /// </summary>
        List<double[]> dccs;

        /// <summary>
        /// Loop bound for the constructor. Each static table below has 27 entries, so raising this
        /// without extending all of them would index past their ends.
        /// </summary>
        public static int DCCCount = 27;

        /// <summary>
        /// dccFilenames beinhaltet die Namen der Lautsprecherkurvendateien
        /// </summary>
        static String[] DCCFilenames = new String[] {
			"DCC8.dcc",
			"DCC16.dcc",
			"DCC24.dcc",
			"DCC32.dcc",
			"DCC1608.dcc",
			"DCC3216.dcc",
			"DCC8LIVE.dcc",
			"DCC16LIVE.dcc",
			"DCC8LIVE.dcc",
			"DCC16LHYB.dcc",
			"DCC8.dcc",
			"DCC8.dcc",
			"DCC8.dcc",
			"DCC8.dcc",
			"DCC8SQUARE.dcc",
			"DCC16SQUARE.dcc",
			"DCC24SQUARE.dcc",
			"DCC32SQUARE.dcc",
			"DCC40SQUARE.dcc",
			"DCC48SQUARE.dcc",
			"DCC24LHYB.dcc",
			"DCC24LIVE.dcc",
			"DCC64SQUARE.dcc",
			"DCC80SQUARE.dcc",
			"DCC96SQUARE.dcc",
			"DCC48.dcc",
			"DCC64.dcc"
		};

        /// <summary>
        /// dccLabels ist der String, der im Dropdown-Menu verwendet wird
        /// </summary>
        public static String[] DCCLabels = new String[] {
			"DCC-8",
			"DCC-16",
			"DCC-24",
			"DCC-32",
			"DCC-1608",
			"DCC-3216",
			"DCC-8LIVE",
			"DCC-16LIVE",
			"DCC-8LLM",
			"DCC-16LHYB",
			"DCC-BLANK1",
			"DCC-BLANK2",
			"DCC-BLANK3",
			"DCC-BLANK4",
			"DCC-8SQUARE",
			"DCC-16SQUARE",
			"DCC-24SQUARE",
			"DCC-32SQUARE",
			"DCC-40SQUARE",
			"DCC-48SQUARE",
			"DCC-24LHYB",
			"DCC-24LIVE",
			"DCC-64SQUARE",
			"DCC-80SQUARE",
			"DCC-96SQUARE",
			"DCC-48",
			"DCC-64"
		};

        /// <summary>
        /// dccLabels ist der String, der im Hauptfenster angezeigt wird
        /// </summary>
        public static String[] DCCDisplayLabels = new String[] {
			"IC8",
			"IC16",
			"IC24",
			"IC32",
			"IC16/8",
			"IC32/16",
			"ICLive Single",
			"ICLive Dual",
			"ICL-LM Single",
			"ICLive/ICL-LM Dual",
			"IC Blank",
			"IC Blank",
			"IC Blank",
			"IC Blank",
			"IC² x 1",
			"IC² x 2",
			"IC² x 3",
			"IC² x 4",
			"IC² x 5",
			"IC² x 6",
			"ICLive/ICL-LM Triple",
			"ICLive Triple",
			"IC² x 8",
			"IC² x 10",
			"IC² x 12",
			"IC48",
			"IC64"
		};

        /// <summary>
        /// die Zahl der Lautsprecher in DCC mit DCC-Index_{9 .. dccCount}
        /// </summary>
        public static int[] DCCSources = new int[] {
			8,
			16,
			24,
			32,
			16,
			32,
			8,
			16,
			8,
			16,
			8,
			8,
			8,
			8,
			8,
			16,
			24,
			32,
			40,
			48,
			24,
			24,
			64,
			80,
			96,
			48,
			64
		};

        /// <summary>
        /// die Anzahl Lautsprecher eines DCCs, von der der Pattern-Center abhaengt
        /// </summary>
        public static int[] DCCCenters = new int[] {
			8,
			16,
			24,
			32,
			8,
			16,
			8,
			16,
			8,
			16,
			8,
			8,
			8,
			8,
			8,
			16,
			24,
			32,
			40,
			48,
			24,
			24,
			64,
			80,
			96,
			48,
			64
		};

        /// <summary>
        /// dccFilterStart beinhaltet die Namen von globalen Matlab-Variablen, aus denen man die Filterinfo bekommt
        /// </summary>
        public static String[] DCCFilterStart = new String[] {
			"DCC_S_08",
			"DCC_S_16",
			"DCC_S_24",
			"DCC_S_32",
			"DCC_D_16",
			"DCC_D_32",
			"DCC_S_L8",
			"DCC_S_L16",
			"DCC_S_LM8",
			"DCC_S_LH16",
			"DCC_S_08",
			"DCC_S_08",
			"DCC_S_08",
			"DCC_S_08",
			"DCC_S_S8",
			"DCC_S_S16",
			"DCC_S_S24",
			"DCC_S_S32",
			"DCC_S_S40",
			"DCC_S_S48",
			"DCC_S_LH24",
			"DCC_S_L24",
			"DCC_S_S64",
			"DCC_S_S80",
			"DCC_S_S96",
			"DCC_S_48",
			"DCC_S_64"
		};

        /// <summary>
        /// creat a new class which reads all dcc-Files and save information about filter
        /// </summary>
        public DCCReader() {
            dccs = new List<double[]>();

            // Curves are appended in table order, so list index i matches entry i of every static
            // table. Entries that repeat a file name each get their own separately read array.
            for (int i = 0; i < DCCCount; i++) {
                BinaryReader bin;

                // The curve files are looked up directly in the executable's startup folder.
                String fn = Application.StartupPath + Path.DirectorySeparatorChar + DCCFilenames[i];

                if (!fn.EndsWith(@"\")) {
                    try {
                        bin = new BinaryReader(new FileStream(fn, FileMode.Open, FileAccess.Read));
                    } catch {
                        // If the file cannot be opened, the user is shown an error and FailFast
                        // then ends the process at once. No DCCReader with a partially filled list
                        // is ever handed back.
                        MessageBox.Show("File " + fn + " not found." +
                        Environment.NewLine +
                        "Please Re-Install " + FormBeamWare2.PROGRAMMNAME + ".",
                        FormBeamWare2.PROGRAMMNAMEVERSION, MessageBoxButtons.OK, MessageBoxIcon.Error);

                        Environment.FailFast(FormBeamWare2.PROGRAMMNAMEVERSION + " / Error: File " + fn + " not found.");
                        return;
                    }

                    // The file holds raw 8-byte doubles with no header, and BinaryReader reads
                    // them little-endian. Integer division drops any trailing bytes shorter than
                    // one double.
                    double[] dcc = new double[bin.BaseStream.Length / 8];
                    for (int j = 0; j < dcc.Length; j++) {
                        dcc[j] = bin.ReadDouble();
                    }
                    dccs.Add(dcc);
                    // Closing the BinaryReader also closes the FileStream it wraps.
                    bin.Close();
                } else {
                    // Adding an empty array keeps later indices aligned. Any getter called on this
                    // entry fails at arr[0].
                    dccs.Add(new double[0]);
                }
            }
        }

        /// <returns>Anzahl Lautsprecher der DCC-Kurve</returns>
        public int getPoints(int dccindex) {
            double[] arr = dccs[dccindex];
            // The count is stored as a double; Convert.ToInt32 rounds it to the nearest integer
            // rather than truncating.
            return Convert.ToInt32(arr[0]);
        }

        public PointF getPoint(int dccindex, int pointindex) {
            double[] arr = dccs[dccindex];
            // Point i sits after the leading count, at arr[1+2i] and arr[2+2i], so point 0 reads
            // arr[1] and arr[2]. pointindex is not checked against arr[0].
            double x = arr[1 + pointindex * 2];
            double y = arr[2 + pointindex * 2];
            return new PointF((float)x, (float)y);
        }

        public PointF getSource(int dccindex, int sourceindex) {
            double[] arr = dccs[dccindex];
            int points = Convert.ToInt32(arr[0]);
            int filterPoints = Convert.ToInt32(arr[1 + 2 * points]);
            // This block starts right after its own count at arr[1+2*points]. With points=2, the
            // count is at arr[5] and source 0 is read from arr[6] and arr[7].
            double x = arr[2 + 2 * points + 2 * sourceindex];
            double y = arr[3 + 2 * points + 2 * sourceindex];
            return new PointF((float)x, (float)y);
        }


        public float[,] getMaxSPL(int dccindex) {
            double[] arr = dccs[dccindex];
            int points = Convert.ToInt32(arr[0]);
            int filterPoints = Convert.ToInt32(arr[1 + 2 * points]);
            // The per-source count follows the second coordinate block, which is 2*filterPoints
            // values long.
            int sourcePoints = Convert.ToInt32(arr[2 + 2 * points + 2 * filterPoints]);
            float[,] pspl = new float[sourcePoints, 4];
            for (int i = 0; i < sourcePoints; i++) {

                for (int j = 0; j < 4; j++) {
                    // Example with points=2, filterPoints=3, sourcePoints=4: the count sits at
                    // arr[12], and the four one-per-source values at arr[13..16] are skipped. This
                    // 4-column table then fills arr[17..32], with row i starting at 17+4i.
                    double pv = arr[3 + 2 * points + 2 * filterPoints + sourcePoints + i * 4 + j];
                    pspl[i, j] = (float)pv;
                }
            }
            return pspl;
        }

        public float[,] getLevels(int dccindex) {
            double[] arr = dccs[dccindex];
            int points = Convert.ToInt32(arr[0]);
            int filterPoints = Convert.ToInt32(arr[1 + 2 * points]);
            int sourcePoints = Convert.ToInt32(arr[2 + 2 * points + 2 * filterPoints]);
            // Each source row has a fixed 72 columns.
            float[,] pspl = new float[sourcePoints, 72];
            for (int i = 0; i < sourcePoints; i++) {

                for (int j = 0; j < 72; j++) {
                    // The offset skips the one-per-source block and the max-SPL table,
                    // sourcePoints + 4*sourcePoints = 5*sourcePoints values. In the example the
                    // rows start at arr[33] and end at arr[320].
                    double pv = arr[3 + 2 * points + 2 * filterPoints + sourcePoints * 5 + i * 72 + j];
                    pspl[i, j] = (float)pv;
                }
            }
            return pspl;
        }

        public float[,] getPhases(int dccindex) {
            double[] arr = dccs[dccindex];
            int points = Convert.ToInt32(arr[0]);
            int filterPoints = Convert.ToInt32(arr[1 + 2 * points]);
            int sourcePoints = Convert.ToInt32(arr[2 + 2 * points + 2 * filterPoints]);
            float[,] pspl = new float[sourcePoints, 72];
            for (int i = 0; i < sourcePoints; i++) {

                for (int j = 0; j < 72; j++) {
                    // Phases follow the level table directly, so the extra sourcePoints*72 skips
                    // it. In the example they start at arr[321], so the array must hold at least
                    // 609 values.
                    double pv = arr[3 + 2 * points + 2 * filterPoints + sourcePoints * 5 + sourcePoints * 72 + i * 72 + j];
                    pspl[i, j] = (float)pv;
                }
            }
            return pspl;
        }

    }


}
