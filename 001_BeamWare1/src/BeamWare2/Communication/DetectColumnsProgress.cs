using System;

namespace BeamWare2.Communication {
    /// <summary>
    /// This class is used to report progress and results of column detection
    /// </summary>
    public class DetectColumnsProgress {
        /// <summary>
        /// name of the port
        /// </summary>
        public string Portname;
        /// <summary>
        /// counts ports for reporting
        /// </summary>
        public int Index;
        /// <summary>
        /// count ports for reporting
        /// </summary>
        public int Count;
        /// <summary>
        /// counts founded columns to be reported
        /// </summary>
        public int Found;


        /// <param name="portname">name Port</param>
        /// <param name="index">Index</param>
        /// <param name="count">countPorts</param>
        /// <param name="found">found Columns</param>
        public DetectColumnsProgress(string portname, int index, int count, int found) {
            // Values are stored as given, with no range check; Index is not clamped to Count and
            // Found is not tied to either.
            Portname = portname;
            Index = index;
            Count = count;
            Found = found;
        }

    }
}
