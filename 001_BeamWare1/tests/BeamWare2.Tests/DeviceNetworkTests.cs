/*
 * Drives the program's network jobs against a simulated device reached over a serial line. The
 * shared fixture starts the simulator with one column and opens a line pair. It gives the line's
 * host end to the program's port settings and the bus end to the simulator. Each test stores a
 * record in the column, opens the window through the settings, and acts through menus and dialogs.
 * It then reads back what the simulator holds (the stored record, the filter memory, the tone
 * register) to check what the program sent. Every test returns early, with no checks, when no line
 * could be opened.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using BeamWare2.Communication;
using BeamWare2.Objects;
using BwBase;
using Xunit;

namespace BeamWare2.Tests
{
    /// <summary>
    /// One Iconyx column on the device stand-in, on an RS-485 line (a socat pty pair; Mono opens a pty
    /// with the pty shim of stubs/ preloaded). The program's end of the line is its port, as the
    /// settings name it. The column's hardware ID (the device's unique ID) is 0x0A21.
    /// </summary>
    public sealed class SimulatedNetwork : IDisposable
    {
        /// <summary>
        /// The key of the single device in the simulator: the constructor builds the device's
        /// description line from it, and Column looks the device up by it.
        /// </summary>
        public const string Mac = "001BDE0A0A21";
        /// <summary>
        /// Tests join this to a string with +, so it appears in decimal: 0x0A21 reads as "Column
        /// 2593" in the write summary.
        /// </summary>
        public const int HardwareID = 0x0A21;
        public readonly DeviceSimulator.Simulator Simulator;
        /// <summary>
        /// Stays null when no line pair could be opened; NoLine checks it before any test touches
        /// the port.
        /// </summary>
        public readonly string Line;
        private readonly DeviceSimulator.SerialLine line;

        public SimulatedNetwork()
        {
            // Start runs after SerialPath is set below, and it also runs when no line was opened,
            // in which case the simulator has no serial path.
            Simulator = new DeviceSimulator.Simulator(new[] { Mac + " 127.0.0.47 RH DALROTO 48kHz Iconyx IC8-R v4.10 1 2 3" });
            // Open may return null; then neither Line nor SerialPath is set.
            line = DeviceSimulator.SerialLine.Open();
            if (line != null)
            {
                Line = line.Host;
                Simulator.SerialPath = line.Bus;
            }
            Simulator.Start();
        }

        public DeviceSimulator.IconyxColumn Column
        {
            // The first column of the device registered under Mac; tests seed its record and read
            // back the tone, the filters and the written data here.
            get { return Simulator.Device(Mac).Columns[0]; }
        }

        /// <summary>The column's record, as if it had been written to it.</summary>
        public void Holds(RHColumnData record)
        {
            // Stores the encoded record under key 0x20, the same entry the tests decode after a
            // write; it must run before the window scans so that the scan finds this record.
            Column.HardwareData[0x20] = record.Encode(false);
        }

        public void Dispose()
        {
            // The simulator is stopped before the line it uses is disposed.
            Simulator.Stop();
            if (line != null)
                line.Dispose();
        }
    }

    /// <summary>The network jobs on the device stand-in, through the port BeamWare II opens from its settings.</summary>
    [Collection("BeamWare II window")]
    public class DeviceNetworkTests : IClassFixture<SimulatedNetwork>
    {
        private readonly Ui ui;
        /// <summary>
        /// Shared by every test in this class through IClassFixture, so simulator state carries
        /// over; each test first resets the record with Holds.
        /// </summary>
        private readonly SimulatedNetwork network;

        public DeviceNetworkTests(Ui ui, SimulatedNetwork network)
        {
            this.ui = ui;
            this.network = network;
        }

        /// <summary>
        /// Writes the port settings and rebuilds the ports from them before the window opens, so
        /// the window's network jobs go through the simulated line.
        /// </summary>
        private FormBeamWare2 Open()
        {
            Program.Settings.setValue("Communication", "COM");
            Program.Settings.setValue("PortCount", 1);
            Program.Settings.setValue("COM-Port[0]", network.Line);
            RHPorts.InitializePortsFromSettings(Program.Settings);
            return Window.Open();
        }

        /// <summary>
        /// Logs why nothing ran and returns true when there is no line, so a test can return before
        /// opening the window.
        /// </summary>
        private bool NoLine()
        {
            if (network.Line == null)
                Console.WriteLine("No serial port on this machine (socat and the pty shim are needed): RS-485 test not run");
            return network.Line == null;
        }

        [Fact]
        public void AnArrayIsWrittenToTheColumnAndRestoredFromIt()
        {
            if (NoLine()) return;
            // The column was initialized at the factory: its ICID and cabinet, in no array.
            network.Holds(new RHColumnData { Identifier = 777, ColumnType = RHColumnType.IC8 });
            ui.Run(() =>
            {
                FormBeamWare2 window = Open();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonScanColumns");
                RHColumn column = project.getColumn((uint)777);
                Assert.True(column.IsOnline);
                // The new array is the project's first, and the column is placed at its position 1
                // before the array is opened for editing, so the steering set next belongs to the
                // array that holds the column.
                Window.Click(window, "Project", "Add Array", "IC8");
                RHArray array = project.getArray(0);
                column.SetArrayAndPosition(array, 1);
                window.editArray(array);
                BeamWare1.LineArrayApplication properties = Window.Find<BeamWare1.LineArrayApplication>(window);
                SBProperties scene = properties.getProjectProperties();
                scene.setValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", 7.5f);
                properties.setProjectProperties(scene);

                List<string> summary = new List<string>();
                // Handlers for the array selection, the progress dialog and the closing message
                // are registered before the click that raises them; the message text lands in
                // summary.
                ui.Expect<FormSelectArrays>(f => f.DialogResult = DialogResult.OK);
                ui.Expect<FormProgressDetectColumns>(f => { });
                ui.ExpectMessage(DialogResult.OK, summary);
                Window.Click(window, "Network", "Write To Network");
                Assert.Contains("Column " + SimulatedNetwork.HardwareID + " successfully written", summary[0]);
                // Decodes the first 256 bytes that the write left under key 0x20.
                RHColumnData stored = new RHColumnData(network.Column.HardwareData[0x20].Take(256).ToArray());
                Assert.Equal(array.ID, stored.ArrayID);
                Assert.Equal(7.5f, stored.lobes[0].Degrees, 1);
                // At least one nonzero byte in the column's filter memory shows that filters were
                // written along with the record.
                Assert.Contains(network.Column.Fir, b => b != 0);

                // Answers No to the message raised by New Project. The scan that follows finds the
                // same project object, so the array it restores comes only from the column's
                // record.
                ui.ExpectMessage(DialogResult.No);
                Window.Click(window, "File", "New Project");
                ui.Scan(window, "radioButtonNewProject");
                Assert.Equal(1, project.ArrayCount);
                RHArray restored = project.getArray(0);
                Assert.Equal(array.ID, restored.ID);
                Assert.Equal(RHArrayType.IC8, restored.ArrayType);
                Assert.Equal(7.5f, restored.Lobes[0].Degrees, 1);
                // The column must point at the restored array object itself.
                Assert.Same(restored, project.getColumn((uint)777).Array);
            });
        }

        [Fact]
        public void AColumnIsInitialized()
        {
            if (NoLine()) return;
            // A column never initialized (ICID 0), in no array.
            network.Holds(new RHColumnData { ColumnType = RHColumnType.IC8 });
            ui.Run(() =>
            {
                FormBeamWare2 window = Open();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonScanColumns");
                RHColumn column = project.getColumn((uint)0);
                // Picking the IC16/8 button must end with IC168 in the stored record; the record
                // is read back with 128 bytes here, not 256.
                ui.Expect<FormInitializer>(f =>
                {
                    Window.All<RadioButton>(f).First(r => r.Text.Contains("IC16/8")).Checked = true;
                    Window.All<Button>(f).First(b => b.Text == "&Initialize").PerformClick();
                });
                Window.Find<TabControl>(window).SelectedIndex = 2;
                Window.Click(IniNetworkTests.ColumnMenu(window, column), "Re-Initialize Column");
                Assert.NotEqual(0u, column.Identifier);
                RHColumnData stored = new RHColumnData(network.Column.HardwareData[0x20].Take(128).ToArray());
                Assert.Equal(column.Identifier, stored.Identifier);
                Assert.Equal(RHColumnType.IC168, stored.ColumnType);
            });
        }

        [Fact]
        public void TestToneOnAColumn()
        {
            if (NoLine()) return;
            network.Holds(new RHColumnData { Identifier = 779, ColumnType = RHColumnType.IC8 });
            // Emptied so that the mixer reads "" until the program writes the tone register.
            network.Column.Tone.Clear();
            // The tone's mixer register: 80 00 00 plays, 00 00 00 is silent.
            Func<string> mixer = () =>
            {
                byte[] value;
                return network.Column.Tone.TryGetValue("B2-00-00-40", out value) ? BitConverter.ToString(value) : "";
            };
            Func<string, bool> becomes = value =>
            {
                // Polls at most 50 times, 100 ms apart, which is about five seconds, then checks
                // once more so that a late write is still seen.
                for (int i = 0; i < 50 && mixer() != value; i++) Thread.Sleep(100);
                return mixer() == value;
            };
            ui.Run(() =>
            {
                FormBeamWare2 window = Open();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonScanColumns");
                Window.Find<TabControl>(window).SelectedIndex = 2;
                bool played = false, stopped = false;
                // The handler records whether the register followed each button; the asserts run
                // after the menu click returns.
                ui.Expect<FormTestTone>(f =>
                {
                    Window.All<Button>(f).First(b => b.Text == "&Start").PerformClick();
                    played = becomes("80-00-00");
                    Window.All<Button>(f).First(b => b.Text == "S&top").PerformClick();
                    stopped = becomes("00-00-00");
                    f.Close();
                });
                Window.Click(IniNetworkTests.ColumnMenu(window, project.getColumn((uint)779)), "Test Tone");
                Assert.True(played);
                Assert.True(stopped);
            });
        }
    }
}
