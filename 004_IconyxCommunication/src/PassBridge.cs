/*
 * Keeps one serial channel per device MAC address on a chosen bridge adapter and moves bytes to
 * and from it. Initialize must pick the adapter before CreateSerialDevice can add devices. Later
 * send and receive calls look up the channel by MAC in a shared table. ReceiveAll, ReceiveByte,
 * Send and BytesToRead swallow exceptions, so an unknown MAC gives an empty array, false or 0
 * instead of an error.
 */
using System.Collections.Generic;
using CalriLix.PASSBridge;

namespace IconyxCommunication
{
    sealed class PassBridge : Utils
    {
        #region Data Members

        private Manager passManager = null;
        private Adapter adapter = null;

        /// <summary>
        /// Maps each MAC address to its open serial channel; it is also the lock object for channel
        /// I/O.
        /// </summary>
        private Dictionary<string, Serial> deviceTable = null;

        #endregion Data Members

        #region Public Methods

        public PassBridge()
        {
            Init();
        }

        /// <summary>
        /// This constructor skips Init, so the table is created here and the caller supplies the
        /// manager.
        /// </summary>
        public PassBridge( Manager newManager )
        {
            deviceTable = new Dictionary<string, Serial>();
            passManager = newManager;
        }

        public bool CreateSerialDevice( string macAddress )
        {
            if ( adapter == null || string.IsNullOrEmpty( macAddress ) )
                return false;

            // A repeat request keeps the existing channel, drops its pending input and reports
            // false.
            if ( deviceTable.ContainsKey( macAddress ) )
            {
                deviceTable[macAddress].rx_flush();
                return false;
            }

            Serial serial = adapter.Create( macAddress );
            serial.baud_rate = 57600;

            // set the transmit size
            serial.tx_buf_size = 65536;

            deviceTable.Add( macAddress, serial );
            // Flushing right after creation starts the channel with an empty receive buffer.
            deviceTable[macAddress].rx_flush();

            return true;
        }

        public bool DeviceExists( string macAddress )
        {
            return deviceTable.ContainsKey( macAddress );
        }

        /// <summary>
        /// The index is checked against the manager's adapter count; an out-of-range index leaves
        /// the current adapter unchanged.
        /// </summary>
        public bool Initialize( int adapterID )
        {
            StringVector adapterList = passManager.adapters;

            if ( !CheckAdapterID( adapterID, adapterList.length ) )
                return false;

            adapter = passManager.adapter_get( adapterList.at( adapterID ) );
            return true;
        }

        /// <summary>
        /// There is no try block here, so an unregistered MAC throws from the dictionary indexer.
        /// </summary>
        public byte[] Receive( string macAddress, int receiveSize )
        {
            return deviceTable[macAddress].receive( receiveSize );
        }

        public byte[] ReceiveAll( string macAddress )
        {
            try
            {
                // The indexer throws for an unknown MAC, which lands in the catch and yields an
                // empty array.
                if ( deviceTable[macAddress] != null )
                {
                    lock ( deviceTable )
                    {
                        // Asking for rx_depth bytes reads everything currently buffered, e.g. 12
                        // waiting bytes return a 12-byte array.
                        return deviceTable[macAddress].receive( deviceTable[macAddress].rx_depth );
                    }
                }
            }
            catch
            {
            }
            return new byte[0];
        }

        public bool ReceiveByte( string macAddress, out byte readByte )
        {
            readByte = 0;

            try
            {
                if ( deviceTable[macAddress] != null )
                {
                    lock ( deviceTable )
                    {
                        // If receive returns an empty array, indexing [0] throws; the catch then
                        // makes the method return false with readByte still 0.
                        readByte = deviceTable[macAddress].receive( 1 )[0];
                    }
                    return true;
                }
            }
            catch
            {
            }
            return false;
        }

        /// <summary>
        /// This only drops the table entry; the serial channel object is not touched.
        /// </summary>
        public bool RemoveSerialDevice( string macAddress )
        {
            if ( deviceTable.ContainsKey( macAddress ) )
            {
                deviceTable.Remove( macAddress );
                return true;
            }
            else
                return false;
        }

        public int Send( string macAddress, byte[] packet )
        {
            try
            {
                if ( deviceTable[macAddress] != null )
                {
                    lock ( deviceTable )
                    {
                        return deviceTable[macAddress].send( packet );
                    }
                }
            }
            catch
            {
            }
            // 0 is returned both for an unknown MAC and for any exception raised by send.
            return 0;
        }

        public int BytesToRead( string macAddress )
        {
            try
            {
                if ( deviceTable[macAddress] != null )
                {
                    lock ( deviceTable )
                    {
                        return deviceTable[macAddress].rx_depth;
                    }
                }
            }
            catch
            {
            }
            return 0;
        }

        public void RxFlush( string macAddress )
        {
            // As in Receive, an unknown MAC throws here because no exception is caught.
            if ( deviceTable[macAddress] != null )
            {
                lock ( deviceTable )
                {
                    deviceTable[macAddress].rx_flush();
                }
            }
        }

        #endregion Public Methods

        #region Private Methods

        /// <summary>Initializes the PassBridge object</summary>
        private void Init()
        {
            passManager = new CalriLix.PASSBridge.Manager();
            deviceTable = new Dictionary<string, Serial>();
        }

        #endregion Private Methods
    }
}
