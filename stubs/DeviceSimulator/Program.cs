// Stand-in device simulator, console entry: mono DeviceSimulator.exe [devices.cfg] [--serial PATH]
using System;
using System.IO;
using System.Threading;

namespace DeviceSimulator
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            string config = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.cfg");
            string serialPath = null;
            for (int i = 0; i < args.Length; i++)
            {
                if (args[i] == "--serial" && i + 1 < args.Length)
                    serialPath = args[++i];
                else
                    config = args[i];
            }

            using (Simulator simulator = new Simulator(config) { SerialPath = serialPath, BindWait = TimeSpan.Zero })
            {
                simulator.Start();
                foreach (SimDevice d in simulator.Devices)
                    Console.WriteLine("{0} {1,-12} {2}", d.Mac, d.IP, d.SysDescr);
                Console.WriteLine("Discovery on 127.0.0.1:{0}{1}. Ctrl-C stops.", Simulator.DiscoveryPort,
                    serialPath == null ? "" : ", RS-485 on " + serialPath);
                ManualResetEvent stop = new ManualResetEvent(false);
                Console.CancelKeyPress += (s, e) => { e.Cancel = true; stop.Set(); };
                stop.WaitOne();
            }
            return 0;
        }
    }
}
