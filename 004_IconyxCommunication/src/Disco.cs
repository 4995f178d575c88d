using System.Collections.Generic;
using CalriLix.PACNDisco;

namespace IconyxCommunication
{
    /// <summary>
    /// Wraps a PACNDisco manager. Device queries return 0, empty strings or an empty array until
    /// Initialize selects an adapter.
    /// </summary>
    sealed class Disco : Utils
    {
        #region Data Members

        private Manager manager = null;
        private Adapter adapter = null;

        #endregion Data Members

        #region Public Methods

        public Disco()
        {
            Init();
        }

        /// <summary>
        /// Uses the caller's manager instead of creating one, so Init does not run here.
        /// </summary>
        public Disco( Manager newManager )
        {
            manager = newManager;
        }

        /// <summary>Returns the age of a device [in seconds] on the Calrilix network</summary>
        /// <param name="macAddress">The mac address of the device [string]</param>
        /// <returns>The age of the device if it is found in the disco, 0 otherwise</returns>
        public int DeviceAge( string macAddress )
        {
            // With no adapter selected, the result is 0, the same as for a MAC that is not found.
            if ( CheckAdapter() )
            {
                Device device = GetDevice( macAddress );
                // device_get hands back an entry whose valid flag tells whether the MAC was found,
                // so the flag is checked rather than null.
                if ( device.valid )
                    return device.age;
            }
            return 0;
        }

        /// <summary>Returns the online status of a device</summary>
        /// <param name="macAddress">The mac address of the device [string]</param>
        /// <returns>true if the device is online</returns>
        public bool DeviceOnline( string macAddress )
        {
            return true;
        }

        /// <summary>Returns the IP address of the specified adapter</summary>
        /// <param name="adapterID">The index of the adapter within the disco</param>
        /// <returns>The IP address of the Ethernet adapter, string.Empty if it fails</returns>
        public string GetAdapterIP( int adapterID )
        {
            if ( CheckManager() )
            {
                // The adapter list is read fresh on each call, so adapterID indexes the list in
                // its current order.
                StringVector adapters = GetAdapterList();

                if ( CheckAdapterID( adapterID, adapters.length ) )
                {
                    // This local shadows the field, so looking up an adapter's IP never changes
                    // the adapter that Initialize selected.
                    Adapter adapter = GetAdapter( adapters.at( adapterID ) );
                    return adapter.ip;
                }
            }

            return string.Empty;
        }

        /// <summary>Returns a string array of Ethernet adapters available to the Disco manager</summary>
        /// <returns>The string array of Ethernet adapters</returns>
        public string[] GetAdapterNames()
        {
            // The order matches the indexes accepted by Initialize and GetAdapterIP, and the names
            // shown by AdapterForm.
            StringVector adapters = GetAdapterList();
            int length = adapters.length;

            List<string> adapterStrings = new List<string>( length );
            for ( int i = 0; i < length; ++i )
            {
                adapterStrings.Add( adapters.at( i ) );
            }

            return adapterStrings.ToArray();
        }

        /// <summary>Return device IP address as a string</summary>
        /// <param name="macAddress">The mac address of the device [string]</param>
        /// <returns>The device IP address if it is found in the disco, string.Empty if it fails</returns>
        public string GetDeviceIPAddress( string macAddress )
        {
            if ( CheckAdapter() )
            {
                Device device = GetDevice( macAddress );
                if ( device.valid )
                    return device.ip;
            }
            return string.Empty;
        }

        /// <summary>Returns a list of DiscoDevice from the DISCO adapter</summary>
        /// <returns>DiscoDevice array</returns>
        public DiscoDevice[] GetDevices()
        {
            List<DiscoDevice> list = new List<DiscoDevice>();
            if ( CheckAdapter() )
            {
                // The walk stops at the first entry whose valid flag is false, so an empty network
                // yields an empty array.
                for ( Device device = GetFirstDevice(); device.valid; device = GetNextDevice( device ) )
                {
                    list.Add( new DiscoDevice( device.mac, device.ip ) );
                }
            }

            return list.ToArray();
        }

        /// <summary>Selects the adapter the Disco object works with</summary>
        public bool Initialize( int adapterID )
        {
            // If the index is rejected, false is returned and any adapter selected earlier stays
            // selected.
            StringVector adapterList = GetAdapterList();
            if ( !CheckAdapterID( adapterID, adapterList.length ) )
                return false;

            adapter = GetAdapter( adapterList.at( adapterID ) );
            return true;
        }

        #endregion Public Methods

        #region Private Methods

        /// <summary>Returns true if an adapter has been selected</summary>
        private bool CheckAdapter()
        {
            if ( adapter == null )
                return false;

            return true;
        }

        /// <summary>Returns true if a manager is available</summary>
        private bool CheckManager()
        {
            if ( manager == null )
                return false;

            return true;
        }

        private Adapter GetAdapter( string adapterName )
        {
            return manager.adapter_get( adapterName );
        }

        private StringVector GetAdapterList()
        {
            return manager.adapters;
        }

        private Device GetDevice( string macAddress )
        {
            return adapter.device_get( macAddress );
        }

        private Device GetFirstDevice()
        {
            return adapter.device_first();
        }

        private Device GetNextDevice( Device device )
        {
            return adapter.device_next( device );
        }

        /// <summary>Initializes the Disco object</summary>
        private void Init()
        {
            manager = new Manager();
        }

        #endregion Private Methods
    }
}
