// Part of the device stand-in: the RS-485 line between a program's serial port and the simulator's
// bus, a socat pty pair in a folder of its own.
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;

namespace DeviceSimulator
{
    public sealed class SerialLine : IDisposable
    {
        private readonly Process socat;
        private readonly string folder;

        /// <summary>The end the simulator's bus holds (Simulator.SerialPath).</summary>
        public readonly string Bus;

        /// <summary>The end a program opens as its serial port.</summary>
        public readonly string Host;

        private SerialLine()
        {
            folder = Path.Combine(Path.GetTempPath(), "rs485-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            Bus = Path.Combine(folder, "bus");
            Host = Path.Combine(folder, "host");
            socat = Process.Start(new ProcessStartInfo("socat", "pty,raw,echo=0,link=" + Bus + " pty,raw,echo=0,link=" + Host) { UseShellExecute = false });
            for (int i = 0; i < 50 && !(File.Exists(Bus) && File.Exists(Host)); i++)
                Thread.Sleep(100);
        }

        /// <summary>
        /// A new line; null where the machine gives no serial port (socat, and the pty shim of stubs/
        /// preloaded so Mono opens a pty).
        /// </summary>
        public static SerialLine Open()
        {
            if (File.Exists("/usr/bin/socat") && (Environment.GetEnvironmentVariable("LD_PRELOAD") ?? "").Contains("pty"))
                return new SerialLine();
            return null;
        }

        public void Dispose()
        {
            socat.Kill();
            Directory.Delete(folder, true);
        }
    }
}
