/*
 * Runs the program's network jobs against an INI-file network simulator. Each test copies the
 * shipped configuration next to the program, points the port settings at it and opens the window.
 * It then scans, edits or uses menus and checks the project, the window's lists and icons, and the
 * values written back to the file. The copy is overwritten at every open, so each test starts from
 * the shipped network whatever an earlier test wrote. The last test works on the stored window
 * layout in the user registry instead of the network.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BeamWare2.Communication;
using BeamWare2.NetworkControl;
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

        /// <summary>
        /// The working copy that the program reads and writes; tests open it again with the INI
        /// reader to check what was written.
        /// </summary>
        private static string Ini
        {
            get { return Path.Combine(Application.StartupPath, "cfg-COM1.ini"); }
        }

        private FormBeamWare2 OpenOnIni()
        {
            // The shipped file sits beside the test assembly; CodeBase is a URI, so its LocalPath
            // gives the directory.
            string shipped = Path.Combine(Path.GetDirectoryName(new Uri(typeof(Ui).Assembly.CodeBase).LocalPath), "cfg-COM1.ini");
            // Overwriting replaces the copy left by the previous test, so no test depends on
            // another's writes.
            File.Copy(shipped, Ini, true);
            Program.Settings.setValue("Communication", "INI");
            Program.Settings.setValue("PortCount", 1);
            Program.Settings.setValue("COM-Port[0]", "COM1");
            Program.Settings.setValue("COM-Port[0].LastID", 8);
            // The ports are rebuilt from these settings before the window opens.
            RHPorts.InitializePortsFromSettings(Program.Settings);
            return Window.Open();
        }

        [Fact]
        public void NewProjectFromNetworkTakesTheArraysAndColumns()
        {
            ui.Run(() =>
            {
                using (FormBeamWare2 window = OpenOnIni())
                {
                    // The new-project scan builds the project from the shipped network: one IC8
                    // array named Main Array and three columns.
                    ui.Scan(window, "radioButtonNewProject");
                    RHProject project = Window.Project(window);
                    Assert.Equal(1, project.ArrayCount);
                    Assert.Equal("Main Array", project.getArray(0).Description);
                    Assert.Equal(RHArrayType.IC8, project.getArray(0).ArrayType);
                    Assert.Equal(3, project.ColumnCount);
                    // Every slot of the array must hold a column; none is left empty.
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
                    ui.Scan(window, "radioButtonNewProject");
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
                    Window.Click(window, "Network", "Write To Network");
                    // The summary names column 1, and the file keeps the new angle as text in
                    // section HWID_1, so 12.5f is read back as "12.5".
                    Assert.Contains("Column 1 successfully written", summary[0]);
                    AMS.Profile.Ini ini = new AMS.Profile.Ini(Ini);
                    Assert.Equal("12.5", ini.GetValue("HWID_1", "Beam[0].Degrees", ""));

                    // A scan after the write must find the stored settings matching the project,
                    // so the array reads as synchronized.
                    ui.Scan(window, "radioButtonScanColumns");
                    Assert.True(array.IsSynchronized);
                }
            });
        }
    
        [Fact]
        public void ScanArraysAddsTheArraysFoundAndScanColumnsOnlyTheColumns()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                RHProject project = Window.Project(window);
                // A column-only scan adds all three columns, each on COM1, and no array.
                ui.Scan(window, "radioButtonScanColumns");
                Assert.Equal(0, project.ArrayCount);
                Assert.Equal(3, project.ColumnCount);
                Assert.All(Enumerable.Range(0, 3), i => Assert.Equal("COM1", project.getColumn(i).COMPort));

                // The array scan that follows adds the array without doubling the columns, and it
                // links column 100001 to the array.
                ui.Scan(window, "radioButtonScanArrays");
                Assert.Equal(1, project.ArrayCount);
                Assert.Equal(3, project.ColumnCount);
                Assert.Equal(project.getArray(0), project.getColumn((uint)100001).Array);
            });
        }

        [Fact]
        public void PrepareForCanvasNumbersTheArraysColumnsOnTheNetwork()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                ui.Scan(window, "radioButtonNewProject");
                List<string> result = new List<string>();
                ui.Expect<FormPrepareForCanvas>(f => f.DialogResult = DialogResult.OK);
                ui.Expect<FormProgressDetectColumns>(f => { });
                ui.ExpectMessage(DialogResult.OK, result);
                Window.Click(window, "Network", "Prepare For Canvas");
                // The summary calls the array "array 1", while the file and the project's CanvasID
                // both hold 0 for it.
                Assert.Contains("\"array 1\": Main Array (IC8)", result[0]);
                AMS.Profile.Ini ini = new AMS.Profile.Ini(Ini);
                Assert.Equal("0", ini.GetValue("HWID_1", "Canvas-Array-ID", ""));
                Assert.Equal("0", ini.GetValue("HWID_1", "Canvas-Column-ID", ""));
                Assert.Equal("9", ini.GetValue("HWID_2", "Canvas-Array-ID", ""));
                Assert.Equal(0, Window.Project(window).getArray(0).CanvasID);
            });
        }

        [Fact]
        public void TheListOfColumnsShowsEachValueUnderItsHeaderAndTheStateAsItsIcon()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonNewProject");
                ListView list = Columns(window);
                // Finds a cell by its header's text rather than by its position, so the columns'
                // order does not matter.
                Func<RHColumn, string, string> cell = (c, header) => c.ListOfColumnsItem.SubItems[list.Columns.Cast<ColumnHeader>().First(h => h.Text == header).Index].Text;
                // Takes the colour of pixel (8, 8) of the row's icon, to compare with the
                // project's state colours.
                Func<RHColumn, int> icon = c => ((System.Drawing.Bitmap)list.SmallImageList.Images[c.ListOfColumnsItem.ImageIndex]).GetPixel(8, 8).ToArgb();
                // The shipped column of the array holds its steering but not yet its FIR filters.
                RHColumn inArray = project.getColumn((uint)100001);
                // The ID is shown as hex bytes: 100001 is 0x000186A1, which is shown as
                // 00:01:86:A1.
                Assert.Equal(new[] { "00:01:86:A1", "1", "not synchronized", "IC8", "1", "COM1" },
                    new[] { "Column-ID", "Pos.", "Status", "Type", "HW-ID", "Port" }.Select(h => cell(inArray, h)));
                Assert.Equal(RHProject.ColorOutdated.ToArgb(), icon(inArray));
                // Column 100002 shows "-" under Pos.
                Assert.Equal("-", cell(project.getColumn((uint)100002), "Pos."));
                RHColumn uninitialized = project.getColumn((uint)0);
                Assert.Equal("not initialized", cell(uninitialized, "Status"));
                Assert.Equal(RHProject.ColorNotInitialized.ToArgb(), icon(uninitialized));
            });
        }

        [Fact]
        public void AnArrayRestoredFromTheNetworkShowsItsPositionUnderItsHeaders()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonNewProject");
                RHArray array = project.getArray(0);
                ListView list = project.ListViewArrays;
                Func<string, string> cell = header => array.ListOfArrayItem.SubItems[list.Columns.Cast<ColumnHeader>().First(h => h.Text == header).Index].Text;
                // The column's record places the array; the list shows each coordinate under its header.
                RHColumnData record = new RHColumnData(array.getColumns()[0]);
                record.X = 12.5f;
                record.Y = 3.25f;
                record.Z = 7.75f;
                array.UpdateFromHardware(record);
                // Each coordinate is expected after ConvertLength and formatted to one decimal
                // place; Pre-EQ reads "no".
                Assert.Equal(new[] { "no", String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(12.5f)), String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(3.25f)), String.Format("{0:F1}", BeamWare1.SBTools.ConvertLength(7.75f)) },
                    new[] { "Pre-EQ", "X", "Y", "Z" }.Select(cell));
            });
        }

        /// <summary>
        /// The window's ColumnListView, found by type; ColumnMenu and the list tests work on it.
        /// </summary>
        private static ColumnListView Columns(FormBeamWare2 window)
        {
            return Window.Find<ColumnListView>(window);
        }

        /// <summary>The context menu of a column in the Network tab's list.</summary>
        internal static ContextMenuStrip ColumnMenu(FormBeamWare2 window, RHColumn column)
        {
            ColumnListView list = Columns(window);
            list.SelectedItems.Clear();
            column.ListOfColumnsItem.Selected = true;
            list.ContextMenuStrip.Show(list, 10, 10);
            return list.ContextMenuStrip;
        }

        [Fact]
        public void ColumnsAreAssignedToAnArrayMovedAndUnassigned()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonScanColumns");
                // The column scan added no array, so this IC16 array is index 0.
                Window.Click(window, "Project", "Add Array", "IC16");
                RHArray array = project.getArray(0);
                Window.Find<TabControl>(window).SelectedIndex = 2;
                RHColumn column = project.getColumn((uint)100002);

                // "Position 2" in the menu ends up at index 1 of getColumns, which counts from
                // zero.
                Window.Click(ColumnMenu(window, column), "Assign to Array", array.DescriptionWithType, "Position 2");
                Assert.Same(array, column.Array);
                Assert.Equal(2, column.PosInArray);
                Assert.Same(column, array.getColumns()[1]);
                Assert.Contains(column.ListOfColumnsItem, array.ColumnGroup.Items.Cast<ListViewItem>());

                // The column's image in the drawing of the arrays is dragged to the free slot.
                NetworkControl.NetworkControl network = Window.Find<NetworkControl.NetworkControl>(window);
                Control panel = Window.All<CALDATO.TransparentPanel>(network).First(p => p.Name == "panelNetwork");
                // Calls the private getColumnCenter through reflection to get the drawing's point
                // for array 0 at a position, so the mouse events below land on the column's image
                // and on the free slot.
                Func<int, System.Drawing.Point> slot = pos => (System.Drawing.Point)typeof(NetworkControl.NetworkControl)
                    .GetMethod("getColumnCenter", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                    .Invoke(network, new object[] { 0, pos });
                // Down on slot 2, then move and up on slot 1: a drag that must leave the column at
                // position 1 and slot 2 empty.
                Window.Mouse(panel, "MouseDown", MouseButtons.Left, slot(2).X, slot(2).Y);
                Window.Mouse(panel, "MouseMove", MouseButtons.Left, slot(1).X, slot(1).Y);
                Window.Mouse(panel, "MouseUp", MouseButtons.Left, slot(1).X, slot(1).Y);
                Assert.Same(array, column.Array);
                // The array has two slots; the column now fills the first one and the second is
                // null.
                Assert.Equal(new[] { column, null }, array.getColumns());

                Window.Click(ColumnMenu(window, column), "Assign to Array", "Unassign");
                Assert.Null(column.Array);
                // Its row leaves the array's group in the list of columns.
                Assert.DoesNotContain(column.ListOfColumnsItem, array.ColumnGroup.Items.Cast<ListViewItem>());
            });
        }

        [Fact]
        public void TestToneOnAColumnAndOnAnArray()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonNewProject");
                Action<FormTestTone> startAndStop = f =>
                {
                    Window.All<Button>(f).First(b => b.Text == "&Start").PerformClick();
                    Window.All<Button>(f).First(b => b.Text == "S&top").PerformClick();
                    f.Close();
                };
                Window.Find<TabControl>(window).SelectedIndex = 2;
                // The same handler serves both plays; it is registered again before each click.
                ui.Expect(startAndStop);
                Window.Click(ColumnMenu(window, project.getColumn((uint)100002)), "Test Tone");
                AMS.Profile.Ini ini = new AMS.Profile.Ini(Ini);
                // The simulator writes start and stop entries under the played column's section;
                // HWID_1 has none, so only the chosen column played.
                Assert.NotEqual("", ini.GetValue("HWID_2", "LastTestToneStart", ""));
                Assert.NotEqual("", ini.GetValue("HWID_2", "LastTestToneStop", ""));
                Assert.Equal("", ini.GetValue("HWID_1", "LastTestToneStart", ""));

                // The layout's menu plays it on the selected array's columns.
                Window.Find<TabControl>(window).SelectedIndex = 0;
                project.getArray(0).ListOfArrayItem.Selected = true;
                ContextMenuStrip layoutMenu = Window.Find<BeamWare2.LayoutControl.LayoutControl>(window).ContextMenuStripArrays;
                layoutMenu.Show(Window.LayoutView(window), 10, 10);
                ui.Expect(startAndStop);
                Window.Click(layoutMenu, "Test Tone");
                // After the array play, HWID_1 has a stop entry as well, so the array's column was
                // reached.
                Assert.NotEqual("", ini.GetValue("HWID_1", "LastTestToneStop", ""));
            });
        }

        [Fact]
        public void AColumnIsInitializedWithANewIdAndItsType()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonScanColumns");
                Window.Find<TabControl>(window).SelectedIndex = 2;
                // Before initializing, the column is listed under ID 0.
                RHColumn column = project.getColumn((uint)0);
                ui.Expect<FormInitializer>(f =>
                {
                    Window.All<RadioButton>(f).First(r => r.Text.Contains("IC16/8")).Checked = true;
                    Window.All<Button>(f).First(b => b.Text == "&Initialize").PerformClick();
                });
                Window.Click(ColumnMenu(window, column), "Re-Initialize Column");
                Assert.NotEqual(0u, column.Identifier);
                // Choosing IC16/8 gives the type IC168, which the file stores as "2" under HWID_3,
                // together with the new ID.
                Assert.Equal(RHColumnType.IC168, column.ColumnType);
                AMS.Profile.Ini ini = new AMS.Profile.Ini(Ini);
                Assert.Equal(column.Identifier.ToString(), ini.GetValue("HWID_3", "Identifier", ""));
                Assert.Equal("2", ini.GetValue("HWID_3", "ColumnType", ""));
            });
        }

        [Fact]
        public void AnOfflineColumnIsRemovedFromTheProject()
        {
            // A unique name in the temp folder keeps separate runs from sharing a file.
            string file = Path.Combine(Path.GetTempPath(), "columns" + Guid.NewGuid().ToString("N") + ".bw2");
            ui.Run(() =>
            {
                FormBeamWare2 window = OpenOnIni();
                RHProject project = Window.Project(window);
                ui.Scan(window, "radioButtonScanColumns");
                // project was taken before the load and is still queried after it, so the load
                // fills that same object, with its columns offline.
                window.saveProject(file);
                // Loaded from the file, the columns are offline until the network is scanned.
                window.loadProject(file);
                Window.Find<TabControl>(window).SelectedIndex = 2;
                RHColumn column = project.getColumn((uint)100002);
                Assert.False(column.IsOnline);
                // Answers Yes to the removal question; three columns less one leaves two.
                ui.ExpectMessage(DialogResult.Yes);
                Window.Click(ColumnMenu(window, column), "Remove ...");
                Assert.Equal(2, project.ColumnCount);
                Assert.Null(project.getColumn((uint)100002));
            });
        }

        [Fact]
        public void ResetLayoutForgetsTheStoredLayoutWhenTheWindowCloses()
        {
            // The finally clears the static flag even when an assert fails, so it does not carry
            // into later tests in the same process.
            try
            {
                ui.Run(() =>
                {
                    // Opened without the INI settings, because this test needs no network.
                    FormBeamWare2 window = Window.Open();
                    Window.Find<TabControl>(window).SelectedIndex = 2;
                    ui.ExpectMessage(DialogResult.OK);
                    Window.Click(window, "View", "Reset Layout");
                    Assert.True(FormBeamWare2.ResetLayoutFlag);
                    window.Close();
                });
                // After the window closes, the layout values must be gone from the user's registry
                // key.
                using (Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\\ObveVan\\RH BeamWare II"))
                {
                    Assert.Null(key.GetValue("NetworkDocking"));
                    Assert.Null(key.GetValue("Window.Width"));
                }
            }
            finally
            {
                FormBeamWare2.ResetLayoutFlag = false;
            }
        }
    }
}
