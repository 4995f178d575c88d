/*
 * Wraps a native adapter_t pointer handed in by the constructor and, on Dispose, releases the
 * structure's marshaled fields once. The pointer is then set to null so later calls do nothing.
 */
using System;
using System.Runtime.InteropServices;
using CalriLix.PASSBridge.pa.cn;

namespace CalriLix.PASSBridge
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public partial class Adapter : IDisposable
    {
        protected internal unsafe Adapter(adapter_t* adapter)
        {
            this.adapter = adapter;
        }

        unsafe void removeMarshalable()
        {
            if (adapter != null)
            {
                // DestroyStructure frees what the structure's marshaled fields point to, using the
                // adapter_t layout.
                Marshal.DestroyStructure(new IntPtr(adapter), typeof (adapter_t));

                // Nulling the pointer makes a second Dispose skip the release.
                adapter = null;
            }
        }

        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
                removeMarshalable();
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        private unsafe adapter_t* adapter;
    }
}
