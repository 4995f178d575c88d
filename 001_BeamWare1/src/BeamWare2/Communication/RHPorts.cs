using System;
using System.Collections;
using System.Collections.Generic;
using BwBase;

namespace BeamWare2.Communication
{
    /// <summary>
    /// Class to store all available RH ports on the communication layer.
    /// </summary>
    public class RHPorts
    {
        #region Static members
        /// <summary>
        /// Static list for all available RHCommunication ports.
        /// </summary>
        public static SortedList RHComm = new SortedList(new COMPortComparer());
        #endregion

        #region Public properties
        /// <summary>
        /// Portname of this port.
        /// </summary>
        public string Portname;

        /// <summary>
        /// First ID to scan on this port.
        /// </summary>
        public int FirstID;

        /// <summary>
        /// Last ID to scan on this port.
        /// </summary>
        public int LastID;
        #endregion

        #region Constructor
        /// <summary>
        /// Creates a new object and initializes the values.
        /// </summary>
        public RHPorts()
        {
            // Initialize RHPort with default values.
            Portname = "";
            // Default scan range 0..255, matching the defaults read in
            // InitializePortsFromSettings.
            FirstID = 0;
            LastID = 255;
        }
        #endregion

        #region Public methods
        /// <summary>
        /// Makes a copy of this object.
        /// </summary>
        /// <returns>The cloned object.</returns>
        public RHPorts Clone()
        {
            RHPorts ret = new RHPorts();
            ret.Portname = this.Portname;
            ret.FirstID = this.FirstID;
            ret.LastID = this.LastID;
            return ret;
        }

        /// <summary>
        /// Gets a communication layer object by its COM Port name.
        /// </summary>
        /// <param name="portname">The port name to get the port by.</param>
        /// <returns>A matching communication port object.</returns>
        public static RHCommunicationBase GetByPortname(string portname)
        {
            // Linear search by Port; returns null when no port matches.
            for (int i = 0; i < RHComm.Count; i++)
            {
                RHCommunicationBase commLayer = (RHCommunicationBase)RHComm.GetByIndex(i);
                if (commLayer.Port == portname)
                    return commLayer;
            }
            return null;
        }
        #endregion

        #region virtuals declarations
        /// <summary>
        /// Compares an object passed to the existing object.
        /// </summary>
        /// <param name="obj">The object to compare to.</param>
        /// <returns>True, if objects are equal.</returns>
        public override bool Equals(object obj)
        {
            // Equal only when port name and both ID bounds match.
            if (obj is RHPorts)
            {
                RHPorts p = (RHPorts)obj;
                if (p.FirstID == FirstID && p.LastID == LastID && p.Portname == Portname)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Converts the RHPort to a string.
        /// </summary>
        /// <returns>String value of this object.</returns>
        public override string ToString()
        {
            return Portname;
        }
        #endregion

        #region Public static methods
        /// <summary>
        /// Gets all COM ports.
        /// </summary>
        /// <returns>A generic list of RHPorts.</returns>
        public static List<RHPorts> GetComPorts()
        {
            // Returns snapshots in RHComm's sorted order. Changing them does not change the
            // communication objects.
            List<RHPorts> ret = new List<RHPorts>();
            for (int i = 0; i < RHComm.Count; i++)
            {
                RHCommunicationBase port = (RHCommunicationBase)RHComm.GetByIndex(i);
                RHPorts newPort = new RHPorts();
                newPort.Portname = port.Port;
                newPort.FirstID = port.FirstID;
                newPort.LastID = port.LastID;
                ret.Add(newPort);
            }
            return ret;
        }

        /// <summary>
        /// Deletes all COM ports and creates new one.
        /// </summary>
        /// <param name="settings">The settings to use.</param>
        public static void InitializePortsFromSettings(SBProperties settings)
        {
            // Clear all existing communication layers
            RHComm.Clear();
            // Create communication ports.
            List<string> usedPorts = new List<string>();
            // PortCount defaults to 1. "Communication" set to "INI" selects RHCommunicationINI;
            // any other value, including the default "COM", selects serial communication.
            int portCount = settings.getValue("PortCount", 1);
            bool iniComm = settings.getValue("Communication", "COM") == "INI";

            for (int i = 0; i < portCount; i++)
            {
                RHCommunicationBase newComm = null;
                string portname = settings.getValue("COM-Port[" + i + "]", "COM1");
                // A port name listed twice is skipped, so the settings of its first entry apply
                // and RHComm.Add gets no repeated key.
                if (!usedPorts.Contains(portname))
                {
                    usedPorts.Add(portname);
                    if (iniComm)
                        newComm = new RHCommunicationINI(portname);
                    else
                        newComm = new RHCommunicationCOM(portname,
                            settings.getValue("COM-Port[" + i + "].ReadTimeout", 50),
                            settings.getValue("COM-Port[" + i + "].WriteTimeout", 200));
                    // ID range per port, defaulting to 0..255 like a new RHPorts.
                    newComm.FirstID = settings.getValue("COM-Port[" + i + "].FirstID", 0);
                    newComm.LastID = settings.getValue("COM-Port[" + i + "].LastID", 255);
                    RHComm.Add(newComm.Port, newComm);
                }

            }
        }
        #endregion
    }
}
