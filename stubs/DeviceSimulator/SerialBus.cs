// Stand-in for the RS-485 bus of the Iconyx columns, on one end of a pty pair (socat). Frames carry
// the column's three id bytes instead of the column byte; a frame ends when the line goes quiet.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;

namespace DeviceSimulator
{
    internal sealed class SerialBus
    {
        private readonly string path;
        private readonly IconyxColumn[] columns;
        private readonly List<byte> pending = new List<byte>();
        private DateTime lastByte;
        private FileStream port;
        private volatile bool closed;

        public SerialBus(string path, IEnumerable<IconyxColumn> columns)
        {
            this.path = path;
            this.columns = columns.ToArray();
            port = Open();
            new Thread(ReadLoop) { IsBackground = true, Name = "rs485 read" }.Start();
            new Thread(FrameLoop) { IsBackground = true, Name = "rs485 frames" }.Start();
        }

        private FileStream Open()
        {
            return new FileStream(path, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1);
        }

        public void Close()
        {
            closed = true;
            try
            {
                port.Close();
            }
            catch (IOException)
            {
            }
        }

        private void ReadLoop()
        {
            byte[] buffer = new byte[65536];
            while (!closed)
            {
                int n;
                try
                {
                    n = port.Read(buffer, 0, buffer.Length);
                }
                catch (Exception)
                {
                    n = 0;
                }
                if (n <= 0)
                {
                    // The far end was closed: wait and open the line again.
                    Thread.Sleep(50);
                    try
                    {
                        if (!closed)
                        {
                            port.Close();
                            port = Open();
                        }
                    }
                    catch (Exception)
                    {
                    }
                    continue;
                }
                lock (pending)
                {
                    pending.AddRange(buffer.Take(n));
                    lastByte = DateTime.Now;
                }
            }
        }

        private void FrameLoop()
        {
            while (!closed)
            {
                Thread.Sleep(2);
                byte[] frame;
                lock (pending)
                {
                    if (pending.Count == 0 || (DateTime.Now - lastByte).TotalMilliseconds < 5)
                        continue;
                    frame = pending.ToArray();
                    pending.Clear();
                }
                Dispatch(frame);
            }
        }

        private void Dispatch(byte[] frame)
        {
            if (frame.Length < 4 || (frame[0] != 0xAA && frame[0] != 0x55))
                return;
            IconyxColumn column = columns.FirstOrDefault(c => frame.Length > 5 && c.Id.SequenceEqual(frame.Skip(1).Take(3)));
            if (column != null)
                column.Handle(frame, 3, Write);
            else
            {
                // Frames for the address "00000000" keep their one column byte.
                column = columns.FirstOrDefault(c => c.Column == frame[1]);
                if (column != null)
                    column.Handle(frame, 1, Write);
            }
        }

        private void Write(byte[] bytes)
        {
            try
            {
                port.Write(bytes, 0, bytes.Length);
                port.Flush();
            }
            catch (Exception)
            {
            }
        }
    }
}
