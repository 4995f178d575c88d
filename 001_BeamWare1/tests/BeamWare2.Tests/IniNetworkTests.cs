using System;
using System.IO;
using System.Windows.Forms;
using BeamWare2.Communication;
using BeamWare2.Objects;
using Xunit;

namespace BeamWare2.Tests
{
    /// <summary>The network jobs on the INI network simulator (setting Communication=INI, cfg-COM1.ini).</summary>
    [Collection("BeamWare II window")]
    public class IniNetworkTests
    {
        private readonly Ui ui;

        public IniNetworkTests(Ui ui)
        {
            this.ui = ui;
        }

        private static string Ini
        {
            get { return Path.Combine(Application.StartupPath, "cfg-COM1.ini"); }
        }

        private FormBeamWare2 OpenOnIni()
        {
            string shipped = Path.Combine(Path.GetDirectoryName(new Uri(typeof(Ui).Assembly.CodeBase).LocalPath), "cfg-COM1.ini");
            File.Copy(shipped, Ini, true);
            Program.Settings.setValue("Communication", "INI");
            Program.Settings.setValue("PortCount", 1);
            Program.Settings.setValue("COM-Port[0]", "COM1");
            Program.Settings.setValue("COM-Port[0].LastID", 8);
            RHPorts.InitializePortsFromSettings(Program.Settings);
            return Window.Open();
        }

        private void Scan(FormBeamWare2 window, string mode)
        {
            ui.Expect<FormSelectReadNetworkMode>(f =>
            {
                ((RadioButton)f.Controls.Find(mode, true)[0]).Checked = true;
                f.DialogResult = DialogResult.OK;
            });
            ui.Expect<FormProgressDetectColumns>(f => { });
            Window.Click(window, "Network", "Scan Network");
        }

        [Fact]
        public void NewProjectFromNetworkTakesTheArraysAndColumns()
        {
            ui.Run(() =>
            {
                using (FormBeamWare2 window = OpenOnIni())
                {
                    DateTime t0 = DateTime.Now;
                    Scan(window, "radioButtonNewProject");
                    RHProject project = Window.Project(window);
                    Console.WriteLine("scan " + (DateTime.Now - t0));
                    Assert.Equal(1, project.ArrayCount);
                    Assert.Equal("Main Array", project.getArray(0).Description);
                    Assert.Equal(RHArrayType.IC8, project.getArray(0).ArrayType);
                    Assert.Equal(3, project.ColumnCount);
                    Assert.All(project.getArray(0).getColumns(), c => Assert.NotNull(c));
                }
            });
        }
    
        [Fact]
        public void WriteToNetworkStoresTheSteeringAndTheColumnsComeBackSynchronized()
        {
            ui.Run(() =>
            {
                using (FormBeamWare2 window = OpenOnIni())
                {
                    Scan(window, "radioButtonNewProject");
                    RHProject project = Window.Project(window);
                    RHArray array = project.getArray(0);
                    // The steering is changed on the Array Properties tab.
                    window.editArray(array);
                    BeamWare1.LineArrayApplication properties = Window.Find<BeamWare1.LineArrayApplication>(window);
                    BwBase.SBProperties scene = properties.getProjectProperties();
                    scene.setValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", 12.5f);
                    properties.setProjectProperties(scene);

                    System.Collections.Generic.List<string> summary = new System.Collections.Generic.List<string>();
                    ui.Expect<FormSelectArrays>(f => f.DialogResult = DialogResult.OK);
                    ui.Expect<FormProgressDetectColumns>(f => { });
                    ui.ExpectMessage(DialogResult.OK, summary);
                    DateTime t0 = DateTime.Now;
                    Window.Click(window, "Network", "Write To Network");
                    Console.WriteLine("write " + (DateTime.Now - t0) + " " + summary.Count + " " + string.Join("/", summary));
                    Assert.Contains("Column 1 successfully written", summary[0]);
                    AMS.Profile.Ini ini = new AMS.Profile.Ini(Ini);
                    Assert.Equal("12.5", ini.GetValue("HWID_1", "Beam[0].Degrees", ""));

                    Scan(window, "radioButtonScanColumns");
                    Assert.True(array.IsSynchronized);
                }
            });
        }
    }
}
