using System;

namespace SnmpLibrary {
	/// <summary>
	/// Reads and writes values on an SNMP Agent
	/// </summary>
	public class Snmp {
		private string agent;
		private string community;
		
		/// <summary>
		/// IP address of agent
		/// </summary>
		public string Agent {
			get {
				return agent;
			}
			set {
				agent = value;
			}
		}
		
		/// <summary>
		/// Community of agent
		/// </summary>
		public string Community {
			get {
				return community;
			}
			set {
				community = value;
			}
		}
		
		private uint timeout;
		
		/// <summary>
		/// Timeout for Agent communications
		/// </summary>
		public uint Timeout {
			get {
				return timeout;
			}
			set {
				timeout = value;
			}
		}
		
		private uint retries;
		
		/// <summary>
		/// Retries for communications with Agent
		/// </summary>
		public uint Retries {
			get {
				return retries;
			}
			set {
				retries = value;
			}
		}
		
		#region private members
		
		/// <summary>
		/// A session is created only when none exists and is then reused by later calls until it is closed.
		/// Agent, Community, Timeout and Retries are read only at that moment.
		/// </summary>
		private ManagerSession managerSession = null;
		private ManagerItem managerItem = null;
		
		#endregion private members
		
		/// <summary>
		/// Creates a snmp object
		/// </summary>
		public Snmp()
		{
			// Community defaults to "private". Agent has no default, so every call throws until it
			// is set.
			Community = "private";
		}
		
		#region private methods
		
		private void CreateSession(string OID)
		{
			CheckParams();
			if( managerSession == null ) 
				managerSession = new ManagerSession(Agent, Community, Timeout, Retries);
			
			// A new item is made for the OID on every call, replacing the previous one.
			managerItem = new ManagerItem(managerSession, ConvertOID(OID));
		}
		
		private bool SetSessionValue(Universal u)
		{
			managerItem.Value = u;
			return managerItem.setOK;
		}
		
		private Universal GetSessionValue()
		{
			return managerItem.Value;
		}
		
		/// <summary>
		/// Both managerItem and the managerSession reference are dropped here after Close.
		/// </summary>
		private void CloseSession()
		{
			if( managerSession != null )
				managerSession.Close();
			managerSession = null;
			if( managerItem != null )
				managerItem = null;
		}
		
		#endregion private methods
		
		#region public methods
		
		/// <summary>
		/// Sends an integer to an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="value">Integer to send</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>true if successful, otherwise false</returns>
		public bool SetInteger(string OID, int value, bool sessionKeepAlive)
		{
			CreateSession(OID);
			bool success = SetSessionValue(new Universal(value));
			if( !sessionKeepAlive )
				CloseSession();
			
			return success;
		}
		
		/// <summary>
		/// Gets an integer from an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>An integer value</returns>
		public int GetInteger(string OID, bool sessionKeepAlive)
		{
			CreateSession(OID);
			// The value is parsed from its text form, so a non-numeric reply throws
			// FormatException.
			int ret = Convert.ToInt32(GetSessionValue().ToString());
			if( !sessionKeepAlive )
				CloseSession();
			return ret;
		}
		
		/// <summary>
		/// Sends an IP address to an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="value">IP address to send. (ex 203.0.113.1)</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>true if successful, otherwise false</returns>
		public bool SetIPAddress(string OID, string value, bool sessionKeepAlive)
		{
			CreateSession(OID);
			bool success = SetSessionValue(new SnmpBER(ConvertStringToByte(value)));
			if( !sessionKeepAlive )
				CloseSession();
			
			return success;
		}
		
		/// <summary>
		/// Gets an IP address from an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>A string of the bytes in IP address format (ex. 203.0.113.1)</returns>
		public string GetIPAddress(string OID, bool sessionKeepAlive)
		{
			CreateSession(OID);
			Universal ret = GetSessionValue();
			// The value is already in hand, so closing before formatting loses nothing.
			if( !sessionKeepAlive )
				CloseSession();
			
			System.Text.StringBuilder sb = new System.Text.StringBuilder(16);
			for (int i=0; i<4; i++)
			{
				sb.Append(((byte[])ret.Value)[i].ToString());
				if (i != 3)
					sb.Append(".");
			}
			
			return sb.ToString();

		}
		
		/// <summary>
		/// Sends a string to an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="value">A string</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>true if successful, otherwise false</returns>
		public bool SetString(string OID, string value, bool sessionKeepAlive)
		{
			CreateSession(OID);
			bool success = SetSessionValue(new Universal(value));
			if( !sessionKeepAlive )
				CloseSession();
			
			return success;
		}
		
		/// <summary>
		/// Gets a string from an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>A string</returns>
		public string GetString(string OID, bool sessionKeepAlive)
		{
			CreateSession(OID);
			string ret = GetSessionValue().ToString();
			if( !sessionKeepAlive )
				CloseSession();
			
			return ret;
		}
		
		/// <summary>
		/// Gets a byte array from an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>A byte array</returns>
		public byte[] GetBytes(string OID, bool sessionKeepAlive)
		{
			CreateSession(OID);
			Universal ret = GetSessionValue();
			if( !sessionKeepAlive )
				CloseSession();
			
			return (byte[])ret.Value;
		}
		
		/// <summary>
		/// Gets a MAC address from an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>A string of a MAC address in the form of (ex. 00:00:5E:00:53:01)</returns>
		public string GetMacAddress(string OID, bool sessionKeepAlive)
		{
			CreateSession(OID);
			// The value must be an OctetString of at least 6 bytes, or the indexing below throws.
			OctetString ret = (OctetString)GetSessionValue().Value;
			if( !sessionKeepAlive )
				CloseSession();
			
			// Only the first six octets are printed, as two uppercase hex digits each.
			return string.Format("{0:X2}:{1:X2}:{2:X2}:{3:X2}:{4:X2}:{5:X2}", ret.octVal[0], ret.octVal[1], ret.octVal[2], ret.octVal[3], ret.octVal[4], ret.octVal[5]);
		}
		
		/// <summary>
		/// Sends a MAC address to an Agent
		/// </summary>
		/// <param name="OID">OID of agent object</param>
		/// <param name="value">A string of a MAC address in the form of (ex. 00:00:5E:00:53:01)</param>
		/// <param name="sessionKeepAlive">Pass true if you want to toggle sending more requests to an Agent before forcing the connetion closed.</param>
		/// <returns>true if successful, otherwise false</returns>
		public bool SetMacAddress(string OID, string value, bool sessionKeepAlive)
		{
			value = value.Replace(":", ""); // remove the delimiters
			if( value.Length != 12 ) // MAC address MUST be 6 bytes long
				return false;
			// Checked before a session is opened, so bad input returns false without contacting
			// the Agent.
			if( !IsHexString(value) ) // /[a-fA-F\d]/
				return false;

			CreateSession(OID);
			bool success = SetSessionValue(new SnmpBER(ConvertMACToByte(value)));
			if( !sessionKeepAlive )
				CloseSession();
			
			return success;
		}

		#endregion public methods
		
		#region private utility
		
		private void CheckParams()
		{
			// Both checks run before any session is made, so a missing Agent or Community fails
			// before any traffic is sent.
			if( string.IsNullOrEmpty(Agent) )
				throw new ArgumentNullException("Agent", "A valid 'Agent' must be provided.");
			
			if( string.IsNullOrEmpty(Community) )
				throw new ArgumentNullException("Community", "A valid 'Community' must be provided.");
		}
		
		private static uint[] ConvertOID(string s)
		{
			string[] s_array = s.Split('.');
			System.Collections.Generic.List<uint> gl = new System.Collections.Generic.List<uint>();
			for (int i = 0; i < s_array.Length; i++)
			{
				gl.Add(Convert.ToUInt32(s_array[i]));
			}
			return gl.ToArray();
		}

		private static byte[] ConvertStringToByte(string s)
		{
			string[] s_array = s.Split('.');
			System.Collections.Generic.List<byte> gl = new System.Collections.Generic.List<byte>();
			for (int i = 0; i < s_array.Length; i++)
			{
				gl.Add(Convert.ToByte(s_array[i]));
			}
			return gl.ToArray();
		}

		/// <summary>
		/// The caller must pass exactly 12 hex digits. "00005E005301" -&gt;
		/// {0x00,0x00,0x5E,0x00,0x53,0x01}.
		/// </summary>
		private static byte[] ConvertMACToByte(string s)
		{
			System.Collections.Generic.List<byte> gl = new System.Collections.Generic.List<byte>();
			for (int i = 0; i < 6; i++)
			{
				gl.Add(Convert.ToByte(s.Substring((i * 2), 2), 16));
			}
			return gl.ToArray();
		}

		private static bool IsHexString(string s)
		{
			for (int i = 0; i < s.Length; i++)
			{
				if (!isHexDigit(s[i]))
					return false;
			}
			return true;
		}
		
		private static bool isHexDigit(char c)
		{
			return (char.IsDigit(c) || c >= 'A' && c <= 'F' || c >= 'a' && c <= 'f');
		}
		
		/// <summary>
		/// {1,3,6} -&gt; "1.3.6". An empty array throws, because Length would become -1.
		/// </summary>
		private string ConvertToOID(uint[] oidValues)
		{
			System.Text.StringBuilder oidString = new System.Text.StringBuilder();
			for (int i = 0; i < oidValues.Length; i++)
			{
				oidString.Append(oidValues[i]).Append('.');
			}
			oidString.Length -= 1; // Remove trailing '.'
			return oidString.ToString();
		}
		
		#endregion private utility

		#region bulk methods
		
		/// <summary>
		/// Each request must be a two-element array of an OID string and a value that is a string,
		/// int or byte[]. Requests of any other shape are skipped without error. Any exception
		/// while building or sending returns false and leaves the session open whatever
		/// sessionKeepAlive says. True is returned without looking at retvals.
		/// </summary>
		public bool SetBulk(object[][] requests, bool sessionKeepAlive)
		{
			CheckParams();
			
			if (managerSession == null)
				managerSession = new ManagerSession(Agent, Community, Timeout, Retries);
			
			Universal[] retvals;
			try {
				System.Collections.Generic.List<Universal> glist = new System.Collections.Generic.List<Universal>();
				
				for (int i=0; i < requests.Length; i++)
				{
					if( requests[i].Length == 2 )
					{
						if( requests[i][0] is string && requests[i][1] is string )
						{
							glist.Add(managerSession.VarBind(ConvertOID((string)requests[i][0]), new Universal((string)requests[i][1])));
						}
						else
						if( requests[i][0] is string && requests[i][1] is int )
						{
							glist.Add(managerSession.VarBind(ConvertOID((string)requests[i][0]), new Universal((int)requests[i][1])));
						}
						else
						if( requests[i][0] is string && requests[i][1] is byte[] )
						{
							glist.Add(managerSession.VarBind(ConvertOID((string)requests[i][0]), (Universal)new SnmpBER((byte[])requests[i][1])));
						}
					}
				}
				
				retvals = managerSession.Set(glist.ToArray());
			} 
			catch 
			{
				return false;
			}
			
			if( !sessionKeepAlive )
				CloseSession();
			return true;
		}

		public object[][] GetBulk(string[] OIDs, bool sessionKeepAlive)
		{
			System.Collections.Generic.List<object[]> glist = new System.Collections.Generic.List<object[]>();
			CheckParams();
			
			if (managerSession == null)
				managerSession = new ManagerSession(Agent, Community, Timeout, Retries);
			
			Universal[] vbList = new Universal[OIDs.Length];
			for( int i=0; i < OIDs.Length; i++ )
				vbList[i] = managerSession.VarBind(ConvertOID(OIDs[i]));
			Universal[] retvals = managerSession.Get(vbList);
			
			// Each result becomes {OID string, value}. The value slot stays null for any type
			// other than Integer, OctetString or a 4-byte array.
			foreach (Universal u in retvals)
			{
				object[] value_pair = new object[2];
				object value = new object();
				
				// The varbind body can arrive as SnmpBER[] or Universal[]. Element 0 holds the OID
				// and element 1 the value.
				if( u.Value is SnmpBER[] )
				{
					value_pair[0] = ConvertToOID((uint[])((SnmpBER[])u.Value)[0].Value); // OID to index [0]
					value = ((SnmpBER[])u.Value)[1].Value; // value to index [1]
				}
				else
				{
					value_pair[0] = ConvertToOID((uint[])((Universal[])u.Value)[0].Value); // OID to index [0]
					value = ((Universal[])u.Value)[1].Value; // value to index [1]
				}
				
				if( value is Integer )
				{
					value_pair[1] = (int)((Integer)value);
				} 
				else
				if( value is OctetString )
				{
					value_pair[1] = (string)((OctetString)value);
				} 
				else
				if( value is byte[] )
				{
					if( ((byte[])value).Length == 4 )
					{
						byte[] ipActual = (byte[])value;
						value_pair[1] = string.Concat(Convert.ToString(ipActual[0]), ".", Convert.ToString(ipActual[1]), ".", Convert.ToString(ipActual[2]), ".", Convert.ToString(ipActual[3]));
					}
				}
				
				glist.Add(value_pair);
			}
			
			if( !sessionKeepAlive )
				CloseSession();
			return glist.ToArray();
		}

		#endregion bulk methods
		
		#region not tested
		
		public object[] GetNext(string OID, bool sessionKeepAlive)
		{
			CheckParams();
			
			if (managerSession == null)
				managerSession = new ManagerSession(Agent, Community, Timeout, Retries);
			
			Universal varBind = managerSession.VarBind(ConvertOID(OID));
			// Returns null when GetNext reports false. Otherwise it returns {next OID string,
			// value}, and the value slot stays null for unmatched types.
			if( managerSession.GetNext(ref varBind) )
			{
				// The varbind has already been filled, so the session can be closed before its
				// contents are decoded.
				if( !sessionKeepAlive )
					CloseSession();
				object[] value_pair = new object[2];
				object value = new object();

				// Only the SnmpBER[] shape is read here, unlike GetBulk.
				value_pair[0] = ConvertToOID((uint[])((SnmpBER[])varBind.Value)[0].Value); // OID to index [0]
				value = ((SnmpBER[])varBind.Value)[1].Value; // value to index [1]

				if( value is Integer )
				{
					value_pair[1] = (int)((Integer)value);
				} 
				else if( value is uint )
				{
					value_pair[1] = (uint)value;
				} 
				else if( value is ulong )
				{
					value_pair[1] = (ulong)value;
				} 
				else if( value is uint[] )  // I think this is fool proof for an ObjectID
				{
					value_pair[1] = ConvertToOID((uint[])value);
				} 
				else
				if( value is OctetString )
				{
					value_pair[1] = (string)((OctetString)value);
				} 
				else
				if( value is byte[] )
				{
					if( ((byte[])value).Length == 4 )
					{
						byte[] ipActual = (byte[])value;
						value_pair[1] = string.Concat(Convert.ToString(ipActual[0]), ".", Convert.ToString(ipActual[1]), ".", Convert.ToString(ipActual[2]), ".", Convert.ToString(ipActual[3]));
					}
				}
				
				return value_pair;
			}
			else
			{
				if( !sessionKeepAlive )
					CloseSession();
				return null;
			}
		}
		
		#endregion not tested
	}
}
