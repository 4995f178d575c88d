using System.IO;
using System.Windows.Forms;

namespace BeamWare1.Tests
{
    /// <summary>
    /// The program reads its data (DCC and beam filter files) from Application.StartupPath, which
    /// under the test runner is the runner's own folder; the files are put there from the test
    /// output folder, where the build copies them.
    /// </summary>
    internal static class HostFolder
    {
        private static bool prepared;

        internal static void Prepare()
        {
            lock (typeof(HostFolder))
            {
                if (prepared) return;
                string from = Path.GetDirectoryName(new System.Uri(typeof(HostFolder).Assembly.CodeBase).LocalPath);
                string to = Application.StartupPath;
                if (from != to)
                {
                    foreach (string f in Directory.GetFiles(from, "*.dcc"))
                        File.Copy(f, Path.Combine(to, Path.GetFileName(f)), true);
                    Directory.CreateDirectory(Path.Combine(to, "Filters"));
                    foreach (string f in Directory.GetFiles(Path.Combine(from, "Filters")))
                        File.Copy(f, Path.Combine(to, "Filters", Path.GetFileName(f)), true);
                }
                prepared = true;
            }
        }
    }
}
