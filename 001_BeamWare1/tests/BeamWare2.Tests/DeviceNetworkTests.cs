using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using BeamWare2.Communication;
using BeamWare2.Objects;
using BwBase;
using IconyxCommunication;
using Xunit;

namespace BeamWare2.Tests
{
    /// <summary>
    /// One Iconyx column on the device stand-in, reached through IconyxCom over the CalriLix bridge,
    /// built as DALROTO builds it, as BeamWare II's port COM1. Its hardware ID (the device's unique
    /// ID) is 0, its column byte as well.
    /// </summary>
    public sealed class SimulatedNetwork : IDisposable
    {
        public const string Mac = "001BDE000000";
        public readonly DeviceSimulator.Simulator Simulator;
        public readonly RHCommunicationCOM Port;

        public SimulatedNetwork()
        {
            Simulator = new DeviceSimulator.Simulator(new[] { Mac + " 127.0.0.47 RH DALROTO 48kHz Iconyx IC8-R v4.10 1 2 3" });
            Simulator.Start();
            Port = new RHCommunicationCOM(new IconyxCom(new CalriLix.PASSBridge.Manager(), new CalriLix.PACNDisco.Manager(), new CalriLix.PAPoller2.Manager(), 0, false));
            Port.icMAC = Mac;
            Port.Port = "COM1";
            // The column was initialized at the factory: its ICID and cabinet, in no array.
            RHColumnData factory = new RHColumnData { Identifier = 777, ColumnType = RHColumnType.IC8, HardwareID = 0 };
            Port.icCom.WriteHardwareData(Mac, 0, factory.Encode(false));
        }

        public DeviceSimulator.IconyxColumn Column
        {
            get { return Simulator.Device(Mac).Columns[0]; }
        }

        public void Dispose()
        {
            Simulator.Stop();
        }
    }

    /// <summary>The network jobs on the device stand-in.</summary>
    [Collection("BeamWare II window")]
    public class DeviceNetworkTests : IClassFixture<SimulatedNetwork>
    {
        private readonly Ui ui;
        private readonly SimulatedNetwork network;

        public DeviceNetworkTests(Ui ui, SimulatedNetwork network)
        {
            this.ui = ui;
            this.network = network;
        }

        private FormBeamWare2 Open()
        {
            Program.Settings.setValue("Communication", "COM");
            RHPorts.RHComm.Clear();
            RHPorts.RHComm.Add(network.Port.Port, network.Port);
            return Window.Open();
        }

        [Fact]
        public void AnArrayIsWrittenToTheColumnAndRestoredFromIt()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Open();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonScanColumns");
                RHColumn column = project.getColumn((uint)777);
                Assert.True(column.IsOnline);
                Window.Click(window, "Project", "Add Array", "IC8");
                RHArray array = project.getArray(0);
                column.SetArrayAndPosition(array, 1);
                window.editArray(array);
                BeamWare1.LineArrayApplication properties = Window.Find<BeamWare1.LineArrayApplication>(window);
                SBProperties scene = properties.getProjectProperties();
                scene.setValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", 7.5f);
                properties.setProjectProperties(scene);

                List<string> summary = new List<string>();
                ui.Expect<FormSelectArrays>(f => f.DialogResult = DialogResult.OK);
                ui.Expect<FormProgressDetectColumns>(f => { });
                ui.ExpectMessage(DialogResult.OK, summary);
                Window.Click(window, "Network", "Write To Network");
                Assert.Contains("Column 0 successfully written", summary[0]);
                RHColumnData stored = new RHColumnData(network.Column.HardwareData[0x20].Take(256).ToArray());
                Assert.Equal(array.ID, stored.ArrayID);
                Assert.Equal(7.5f, stored.lobes[0].Degrees, 1);

                ui.ExpectMessage(DialogResult.No);
                Window.Click(window, "File", "New Project");
                ui.Scan(window, "radioButtonNewProject");
                Assert.Equal(1, project.ArrayCount);
                RHArray restored = project.getArray(0);
                Assert.Equal(array.ID, restored.ID);
                Assert.Equal(RHArrayType.IC8, restored.ArrayType);
                Assert.Equal(7.5f, restored.Lobes[0].Degrees, 1);
                Assert.Same(restored, project.getColumn((uint)777).Array);
            });
        }
    }
}
