/*
 * Exposes a native serial_t handle as properties, each forwarding to a matching Module1 getter or
 * setter. When the handle is null, before a valid pointer is supplied or after Dispose, setters do
 * nothing and getters return fixed defaults: 0 for most and 50 for tx_delay. The buffer-size
 * properties scale by two in both directions. Dispose releases the structure's marshaled fields
 * once and clears the handle, so later property calls fall back to the defaults.
 */
using System;
using System.Runtime.InteropServices;
using CalriLix.PASSBridge.pa.cn;

namespace CalriLix.PASSBridge
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public partial class Serial : IDisposable
    {
        private unsafe serial_t* serial;

        public unsafe int baud_rate
        {
            set
            {
                if (serial != null)
                    Module1.serial_set_baud_rate(serial, value);
            }
            get
            {
                // With no handle, the getter reports 0 rather than calling into native code.
                return serial != null ? Module1.serial_get_baud_rate(serial) : 0;
            }
        }

        public unsafe int tx_delay
        {
            get
            {
                // Unlike the other getters, the fallback here is 50, not 0.
                return serial != null ? Module1.serial_get_tx_delay(serial) : 50;
            }
            set
            {
                if (serial != null)
                    Module1.serial_set_tx_delay(serial, value);
            }
        }

        public unsafe int tx_buf_size
        {
            get
            {
                // The native size is halved on read, and the setter doubles on write. Setting 512
                // passes 1024 to native code, and reading it back returns 512 if the native side
                // keeps the value as given.
                return serial != null ? Module1.serial_get_tx_buffer_size(serial) / 2 : 0;
            }
            set
            {
                if (serial != null)
                    Module1.serial_set_tx_buffer_size(serial, value * 2);
            }
        }

        public unsafe int rx_buf_size
        {
            get
            {
                return serial != null ? Module1.serial_get_rx_buffer_size(serial) / 2 : 0;
            }
            set
            {
                // The same factor of two applies here, so an odd native size loses its remainder
                // on read.
                if (serial != null)
                    Module1.serial_set_rx_buffer_size(serial, value * 2);
            }
        }

        public unsafe int rx_depth
        {
            get
            {
                return serial != null ? Module1.serial_get_rx_queue_depth(serial) : 0;
            }
        }

        public unsafe int rx_dropped
        {
            get
            {
                return serial != null ? Module1.serial_get_rx_dropped(serial) : 0;
            }
        }

        public unsafe int read_interval_timeout
        {
            set
            {
                if (serial != null)
                    Module1.serial_set_read_interval_timeout(serial, value);
            }
            get
            {
                return serial != null ? Module1.serial_get_read_interval_timeout(serial) : 0;
            }
        }

        public unsafe int read_total_timeout_multiplier
        {
            set
            {
                if (serial != null)
                    Module1.serial_set_read_total_timeout_multiplier(serial, value);
            }
            get
            {
                return serial != null ? Module1.serial_get_read_total_timeout_multiplier(serial) : 0;
            }
        }

        public unsafe int read_total_timeout_constant
        {
            set
            {
                if (serial != null)
                    Module1.serial_set_read_total_timeout_constant(serial, value);
            }
            get
            {
                return serial != null ? Module1.serial_get_read_total_timeout_constant(serial) : 0;
            }
        }

        public unsafe void rx_flush()
        {
            // Without a handle the flush request is silently ignored.
            if (serial != null)
                Module1.serial_flush_rx_queue(serial);
        }


        /// <summary>
        /// The handle is stored as given, and a null pointer leaves every member on its fallback
        /// path.
        /// </summary>
        protected internal unsafe Serial(serial_t* s)
        {
            serial = s;
        }

        unsafe void removeMarshalable()
        {
            if (serial != null)
            {
                // Only the serial_t marshaled fields are released here.
                Marshal.DestroyStructure(new IntPtr(serial), typeof (serial_t));
                // Clearing the handle keeps repeated Dispose calls from releasing twice.
                serial = null;
            }
        }

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            // Native fields are released only when called through the public Dispose.
            if (disposing)
                removeMarshalable();
        }

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
