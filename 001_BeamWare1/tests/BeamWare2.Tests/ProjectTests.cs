/*
 * Drives the main window's File, Project, Options and Help commands through the shared Ui fixture,
 * and checks the project, window title, settings and files they leave behind. Each test body runs
 * inside ui.Run on the fixture's UI thread. A command that opens a modal dialog returns only after
 * the fixture's timer has answered that dialog, so each answer is registered with ExpectFile,
 * ExpectMessage or Expect before the click that opens it. Files get unique names in a temp folder,
 * and the settings or preset files a test changes are restored in finally blocks.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BeamWare1;
using BeamWare2.Communication;
using BeamWare2.Objects;
using Microsoft.Win32;
using Xunit;

namespace BeamWare2.Tests
{
    /// <summary>The File, Project (layout) and Help menus of the main window.</summary>
    [Collection("BeamWare II window")]
    public class ProjectTests
    {
        /// <summary>
        /// Shared collection fixture owning the UI thread and the dialog answers; xUnit passes the
        /// same instance to every test in the collection.
        /// </summary>
        private readonly Ui ui;
        /// <summary>
        /// Shared by all tests and never emptied; each test adds a Guid to its file names so runs
        /// do not clash.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "bw2tests");

        public ProjectTests(Ui ui)
        {
            this.ui = ui;
            // Does nothing when the folder already exists, so every test instance can call it.
            Directory.CreateDirectory(folder);
        }

        /// <summary>
        /// Writes a blank PNG of the given pixel size, so a test can recognise which bitmap was
        /// loaded by its size alone.
        /// </summary>
        private static string Image(string path, int width, int height)
        {
            using (Bitmap b = new Bitmap(width, height)) b.Save(path, ImageFormat.Png);
            return path;
        }

        [Fact]
        public void SaveNewOpenAndTheRecentProjects()
        {
            // The "N" format gives 32 hex digits without dashes, so this file's name, and its
            // entry in the recent list, are unique to this run.
            string file = Path.Combine(folder, "project" + Guid.NewGuid().ToString("N") + ".bw2");
            ui.Run(() =>
            {
                using (FormBeamWare2 window = Window.Open())
                {
                    RHProject project = Window.Project(window);
                    Window.Click(window, "Project", "Add Array", "IC24");
                    // The project has no file yet, so saving opens the file dialog; its answer has
                    // to be queued before the click.
                    ui.ExpectFile(file);
                    // A project without a file is saved as a new file.
                    Window.Click(window, "File", "Save Project");
                    Assert.True(File.Exists(file));
                    Assert.Equal(file, project.Filename);
                    // The title names the project's file.
                    Assert.StartsWith("[" + Path.GetFileNameWithoutExtension(file) + "]", window.Text);

                    Window.Click(window, "File", "New Project");
                    Assert.Equal(0, project.ArrayCount);
                    Assert.StartsWith("[New Project]", window.Text);

                    // Recent-project items read "1 " plus the file name; entry 1 is the file just
                    // saved.
                    Window.Click(window, "File", "1 " + Path.GetFileName(file));
                    Assert.Equal(RHArrayType.IC24, project.getArray(0).ArrayType);

                    Window.Click(window, "File", "New Project");
                    // New Project leaves the project unchanged, so the only dialog here is the
                    // open dialog.
                    ui.ExpectFile(file);
                    Window.Click(window, "File", "Open Project ...");
                    Assert.Equal(1, project.ArrayCount);
                    Assert.Equal(file, project.Filename);
                    Assert.StartsWith("[" + Path.GetFileNameWithoutExtension(file) + "]", window.Text);
                    window.Close();
                }
                // The next start lists the recent projects again.
                FormBeamWare2 next = Window.Open();
                Window.Click(next, "File", "1 " + Path.GetFileName(file));
                Assert.Equal(file, Window.Project(next).Filename);
                // A recent project that is gone leaves the list.
                File.Delete(file);
                List<string> error = new List<string>();
                // The error box's text is collected so the test can check that it names the
                // missing file.
                ui.ExpectMessage(DialogResult.OK, error);
                Window.Click(next, "File", "1 " + Path.GetFileName(file));
                Assert.Contains(file, error[0]);
                ToolStripMenuItem fileMenu = (ToolStripMenuItem)Window.Item(next.MainMenuStrip, "File");
                // Matches on the name suffix only, so the entry is absent under any number.
                Assert.DoesNotContain(fileMenu.DropDownItems.Cast<ToolStripItem>(), i => i.Text.EndsWith(" " + Path.GetFileName(file)));
                next.Close();
            });
        }

        [Fact]
        public void ChangedProjectAsksBeforeItIsLeft()
        {
            ui.Run(() =>
            {
                using (FormBeamWare2 window = Window.Open())
                {
                    Window.Click(window, "Project", "Add Array", "IC8");
                    List<string> question = new List<string>();
                    // Cancel on the "changed" question abandons New Project, so the one array
                    // stays.
                    ui.ExpectMessage(DialogResult.Cancel, question);
                    Window.Click(window, "File", "New Project");
                    Assert.Contains("changed", question[0]);
                    Assert.Equal(1, Window.Project(window).ArrayCount);
                }
            });
        }

        [Fact]
        public void AChangedProjectThatCannotBeSavedIsKept()
        {
            string file = Path.Combine(folder, "project" + Guid.NewGuid().ToString("N") + ".bw2");
            ui.Run(() =>
            {
                using (FormBeamWare2 window = Window.Open())
                {
                    RHProject project = Window.Project(window);
                    Window.Click(window, "Project", "Add Array", "IC8");
                    ui.ExpectFile(file);
                    // This save gives the project its file name, so later saves write to that path
                    // without a dialog.
                    Window.Click(window, "File", "Save Project");
                    // A folder takes the file's place, so the next save of the project fails.
                    File.Delete(file);
                    Directory.CreateDirectory(file);
                    Window.Click(window, "Project", "Add Array", "IC16");
                    List<string> messages = new List<string>();
                    // Answers are taken in order: Yes to the save question, then OK on the save
                    // error, so messages[1] is the error text.
                    ui.ExpectMessage(DialogResult.Yes, messages);
                    ui.ExpectMessage(DialogResult.OK, messages);
                    Window.Click(window, "File", "New Project");
                    Assert.Contains("Error saving project", messages[1]);
                    // The failed save aborts New Project, so both arrays remain.
                    Assert.Equal(2, project.ArrayCount);

                    // The same two boxes come on closing; the failed save keeps the window open
                    // with the project intact.
                    ui.ExpectMessage(DialogResult.Yes);
                    ui.ExpectMessage(DialogResult.OK);
                    window.Close();
                    Assert.True(window.Visible);
                    Assert.Equal(2, project.ArrayCount);
                    // No discards the changes without saving, so this close succeeds.
                    ui.ExpectMessage(DialogResult.No);
                    window.Close();
                }
                // Runs after the using has disposed the window, removing the folder that blocked
                // the save.
                Directory.Delete(file);
            });
        }

        [Fact]
        public void PrintVersionIsAnRtfWithTheLayoutAndTheArrays()
        {
            string rtf = Path.Combine(folder, "print" + Guid.NewGuid().ToString("N") + ".rtf");
            ui.Run(() =>
            {
                using (FormBeamWare2 window = Window.Open())
                {
                    PictureBox layout = Window.LayoutView(window);
                    // Window.Mouse calls Control.OnMouseDown, as a user's right press at the
                    // centre would, before the context menu is shown at that same point.
                    Window.Mouse(layout, "MouseDown", MouseButtons.Right, layout.Width / 2, layout.Height / 2);
                    ContextMenuStrip menu = Window.Find<BeamWare2.LayoutControl.LayoutControl>(window).ContextMenuStripArrays;
                    menu.Show(layout, layout.Width / 2, layout.Height / 2);
                    Window.Click(menu, "Add Array", "IC16");
                    ui.ExpectFile(rtf);
                    // Opening the file needs a program for RTF files; without one the program says where it is.
                    ui.ExpectMessage(DialogResult.OK, null, true);
                    Window.Click(window, "File", "Create Print Version...");
                }
            });
            // Read after Run returns, when the window is disposed and the export has finished.
            string text = File.ReadAllText(rtf);
            // Every RTF starts with "{\rtf1"; the PNG picture is the layout and the table cells
            // hold the array list.
            Assert.StartsWith("{\\rtf1", text);
            Assert.Contains("new Array (IC16)", text);
            Assert.Contains("\\pict\\pngblip", text);
            Assert.Contains("\\cell", text);
            // The bitmap written beside the export is removed once it is embedded.
            Assert.False(File.Exists(rtf + ".layout.bmp"));
        }

        [Fact]
        public void LayoutBitmapIsImportedOrTakenFromThePresets()
        {
            // The Layout Presets menu lists the files in this folder by file name, so the file
            // below appears as "hall.png".
            string presets = Path.Combine(Application.StartupPath, "Bitmaps");
            Directory.CreateDirectory(presets);
            string preset = Image(Path.Combine(presets, "hall.png"), 400, 100);
            string imported = Image(Path.Combine(folder, "plan" + Guid.NewGuid().ToString("N") + ".png"), 300, 200);
            try
            {
                ui.Run(() =>
                {
                    using (FormBeamWare2 window = Window.Open())
                    {
                        RHProject project = Window.Project(window);
                        ui.ExpectFile(imported);
                        Window.Click(window, "Project", "Import Layout Bitmap ...");
                        Assert.Equal(new Size(300, 200), project.LayoutBitmap.Size);

                        Window.Click(window, "Project", "Layout Presets", "hall.png");
                        Assert.Equal(new Size(400, 100), project.LayoutBitmap.Size);
                        // The bounds equal the bitmap's pixel size: 400 × 100 gives (0, 0, 400,
                        // 100).
                        Assert.Equal(new RectangleF(0, 0, 400, 100), project.LayoutBitmapBounds);

                        // A new project starts on the default layout again.
                        ui.ExpectMessage(DialogResult.No);
                        Window.Click(window, "File", "New Project");
                        // Same instance, not merely equal content: the shared default bitmap is
                        // reused.
                        Assert.Same(FormBeamWare2.DefaultBitmap, project.LayoutBitmap);
                    }
                });
            }
            finally
            {
                // Only the preset is removed, since it lies beside the program; the imported file
                // stays in the temp folder.
                File.Delete(preset);
            }
        }

        [Fact]
        public void OptionsAreKeptInTheSettings()
        {
            // A minimal config for COM2 beside the program; it is deleted in finally.
            string second = Path.Combine(Application.StartupPath, "cfg-COM2.ini");
            File.WriteAllText(second, "[General]\n");
            // One port, COM1, is set up so the status bar shows exactly COM1 and adding one port
            // gives the list COM1, COM2.
            Program.Settings.setValue("Communication", "INI");
            Program.Settings.setValue("PortCount", 1);
            Program.Settings.setValue("COM-Port[0]", "COM1");
            RHPorts.InitializePortsFromSettings(Program.Settings);
            // The user's current values, restored below and in finally.
            bool metric = SBTools.MetricUnits;
            bool grid = LineArrayApplication.Settings.DrawGrid;
            float earHeight = LineArrayApplication.GlobalEarHeight;
            float mapping = LineArrayApplication.Settings.MappingLowerLimit;
            try
            {
                ui.Run(() =>
                {
                    FormBeamWare2 window = Window.Open();
                    // Registered before the click: the options dialog is modal and the click
                    // returns only after this handler sets DialogResult.
                    ui.Expect<FormOptions>(f =>
                    {
                        f.MetricUnits = false;
                        f.AudienceAreaEarHeight = 1.2f;
                        f.MappingLowerLimit = 70;
                        // Inverted so that a change shows whatever the stored value was.
                        f.DrawGrid = !grid;
                        f.HorizontalOpeningAngle = false;
                        Window.All<Button>(f).First(b => b.Text == "Add Port").PerformClick();
                        // Add Port appends a port control; its first combo box picks the added
                        // port.
                        ComboBox port = Window.All<RHPortUserControl>(f).Last().Controls.OfType<ComboBox>().First();
                        port.SelectedItem = "COM2";
                        f.DialogResult = DialogResult.OK;
                    });
                    // The port's label in the status bar opens the options on the ports' page.
                    StatusStrip status = window.Controls.OfType<StatusStrip>().First();
                    status.Items.Cast<ToolStripItem>().First(i => i.Text == "COM1").PerformClick();
                    Assert.False(SBTools.MetricUnits);
                    Assert.Equal(1.2f, LineArrayApplication.GlobalEarHeight);
                    Assert.Equal(70f, LineArrayApplication.Settings.MappingLowerLimit);
                    Assert.Equal(!grid, Window.Find<LineArrayApplication>(window).panelMainView.SideView.DrawGrid);
                    // The ports keep their order: the existing COM1 first, the added COM2 second.
                    Assert.Equal(new[] { "COM1", "COM2" }, RHPorts.GetComPorts().Select(p => p.Portname));
                    Assert.Contains(status.Items.Cast<ToolStripItem>(), i => i.Text == "COM2");
                    // The units and scales are the user's own: they are put back before the window keeps them.
                    SBTools.MetricUnits = metric;
                    LineArrayApplication.GlobalEarHeight = earHeight;
                    LineArrayApplication.Settings.setScalingMapping(mapping, LineArrayApplication.Settings.MappingUpperLimit);
                    window.Close();
                });
                // Values are read back as strings, so 2 ports are stored as "2" and the unticked
                // option as "0".
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey(Program.SettingsKey))
                {
                    Assert.Equal("2", key.GetValue("PortCount"));
                    Assert.Equal("COM2", key.GetValue("COM-Port[1]"));
                    Assert.Equal("0", key.GetValue("ShowHorizontalOpeningAngle"));
                }
                // The drawing choices come back with the next start.
                using (RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\ObveVan\\RH BeamWare II"))
                    Assert.Equal(grid ? "0" : "1", key.GetValue("DrawGrid"));
            }
            finally
            {
                // Puts back the user's grid choice, resaves it, and turns the opening-angle option
                // on again.
                LineArrayApplication.Settings.DrawGrid = grid;
                LineArrayApplication.Settings.save();
                File.Delete(second);
                Program.Settings.setValue("ShowHorizontalOpeningAngle", 1);

            }
        }

        [Fact]
        public void HelpOpensTheManualBesideTheProgramAndAboutShowsTheVersion()
        {
            // The manual is the executable's name with ".pdf", written to the current directory
            // for the Help item to find.
            string manual = Path.GetFileNameWithoutExtension(Application.ExecutablePath) + ".pdf";
            // A bare PDF header is enough to make the file exist.
            File.WriteAllText(manual, "%PDF-1.0");
            try
            {
                ui.Run(() =>
                {
                    using (FormBeamWare2 window = Window.Open())
                    {
                        ToolStripItem index = Window.Item(window.MainMenuStrip, "Help", "RH BeamWare Help");
                        // The Help item is enabled only when the manual is present.
                        Assert.True(index.Enabled);
                        // Without a PDF viewer the program names the file it could not open.
                        ui.ExpectMessage(DialogResult.OK, null, true);
                        index.PerformClick();

                        string about = null;
                        ui.Expect<FormAbout>(f =>
                        {
                            // All the About dialog's label texts, joined, so the version can be
                            // found in any of them.
                            about = string.Join(" ", Window.All<Label>(f).Select(l => l.Text));
                            f.Close();
                        });
                        Window.Click(window, "Help", "About");
                        Assert.Contains(FormBeamWare2.PROGRAMMNAMEVERSION, about);
                    }
                });
            }
            finally
            {
                File.Delete(manual);
            }
        }
    }
}
