/*
 * Drives the main window through its menus, toolbar and layout context menu to add, edit, switch
 * between, redesign and remove arrays, checking the project's arrays and the Array Properties tab
 * after each step. Every test runs inside ui.Run and shares the window through the "BeamWare II
 * window" collection, so each one leaves the properties tab by selecting tab 0 at its end. Edits
 * made on the tab reach the array only when another array is edited or the tab is left; several
 * tests rely on that. Dialogs and message boxes are answered by handlers registered with ui.Expect
 * or ui.ExpectMessage before the click that opens them.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using BeamWare1;
using BeamWare2.Objects;
using BwBase;
using Xunit;

namespace BeamWare2.Tests
{
    /// <summary>Adding, editing, designing and removing arrays.</summary>
    [Collection("BeamWare II window")]
    public class ArrayTests
    {
        /// <summary>
        /// Shared fixture injected by xUnit for the collection; its Run and Expect calls are used
        /// for all interaction with the window.
        /// </summary>
        private readonly Ui ui;

        public ArrayTests(Ui ui)
        {
            this.ui = ui;
        }

        /// <summary>
        /// Menu texts and array types are parallel: Types[i] is added as Added[i], so "IC16/8"
        /// becomes IC168 and "ICLive" becomes ICLive8.
        /// </summary>
        private static readonly string[] Types = { "IC8", "IC16", "IC24", "IC32", "IC16/8", "IC32/16", "ICLive", "ICLive Dual" };
        private static readonly RHArrayType[] Added = { RHArrayType.IC8, RHArrayType.IC16, RHArrayType.IC24, RHArrayType.IC32, RHArrayType.IC168, RHArrayType.IC3216, RHArrayType.ICLive8, RHArrayType.ICLive16 };

        /// <summary>
        /// The first TabControl found in the window is taken as the one holding the Array
        /// Properties tab.
        /// </summary>
        private static TabControl Tabs(FormBeamWare2 window)
        {
            return Window.Find<TabControl>(window);
        }

        [Fact]
        public void EveryArrayTypeIsAddedFromTheMenuTheToolbarAndTheLayoutMenu()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                RHProject project = Window.Project(window);
                ToolStrip toolbar = Window.All<ToolStrip>(window).First(t => t.Name == "toolBarToolStrip");
                PictureBox layout = Window.LayoutView(window);
                ContextMenuStrip layoutMenu = Window.Find<BeamWare2.LayoutControl.LayoutControl>(window).ContextMenuStripArrays;
                // Each type is added three times in a row (main menu, toolbar, layout menu), so
                // the expected list repeats each type three times in Added's order.
                foreach (string type in Types)
                {
                    Window.Click(window, "Project", "Add Array", type);
                    Window.Click(toolbar, "New Array", type);
                    // The right mouse-down sets the point the layout menu places an array at; the
                    // menu is then shown at the same point.
                    Window.Mouse(layout, "MouseDown", MouseButtons.Right, layout.Width / 2, layout.Height / 2);
                    layoutMenu.Show(layout, layout.Width / 2, layout.Height / 2);
                    Window.Click(layoutMenu, "Add Array", type);
                }
                Assert.Equal(Added.SelectMany(t => new[] { t, t, t }), Enumerable.Range(0, project.ArrayCount).Select(i => project.getArray(i).ArrayType));
                // Arrays from the layout menu stand where the menu was opened: the middle of the layout.
                RHArray placed = project.getArray(2);
                Assert.InRange(placed.PosInBitmap.X, project.LayoutBitmapBounds.Width / 2 - 3, project.LayoutBitmapBounds.Width / 2 + 3);
                Assert.InRange(placed.PosInBitmap.Y, project.LayoutBitmapBounds.Height / 2 - 3, project.LayoutBitmapBounds.Height / 2 + 3);
                Assert.Equal(RHArray.UndefinedPosInBitmap, project.getArray(0).PosInBitmap);
            });
        }

        [Fact]
        public void AnArrayIsEditedOnItsPropertiesTabAndRemoved()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                RHProject project = Window.Project(window);
                Window.Click(window, "Project", "Add Array", "IC32");
                Window.Click(window, "Project", "Add Array", "IC8");
                RHArray second = project.getArray(1);
                // The Edit Array item is found by the array's description followed by its type in
                // brackets.
                Window.Click(window, "Project", "Edit Array", second.Description + " (IC8)");
                LineArrayApplication properties = Window.Find<LineArrayApplication>(window);
                Assert.Equal("Array Properties", Tabs(window).SelectedTab.Text);
                Assert.Equal(second.ID, properties.BeamWare2ArrayID);

                // Edits on the tab go into the array when another array is edited (or the tab is left).
                SBProperties scene = properties.getProjectProperties();
                scene.setValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", -8f);
                // The scene is read from the tab, changed and written back, standing in for an
                // edit made on the tab.
                properties.setProjectProperties(scene);
                RHArray first = project.getArray(0);
                Window.Click(window, "Project", "Edit Array", first.Description + " (IC32)");
                Assert.Equal(-8f, second.Lobes[0].Degrees, 1);
                Assert.Equal(first.ID, properties.BeamWare2ArrayID);
                // After switching, the tab shows the first array, and its fixing-object identifier
                // maps back to IC32.
                Assert.Equal(RHArrayType.IC32, RHArray.getIndexFromBW1FixingObject(properties.getProjectProperties().getValue("Szene.LineArrays[0].FixingObject.Identifier", "")));
                // Selecting tab 0 leaves the properties tab.
                Tabs(window).SelectedIndex = 0;

                Window.Click(window, "Project", "Remove Array", second.Description + " (IC8)");
                Assert.Equal(1, project.ArrayCount);
                Assert.Equal(RHArrayType.IC32, project.getArray(0).ArrayType);

                // The layout's menu edits and removes the array selected in the list of arrays.
                ContextMenuStrip layoutMenu = Window.Find<BeamWare2.LayoutControl.LayoutControl>(window).ContextMenuStripArrays;
                // The layout menu acts on the array selected in the list, so it is selected before
                // each menu use.
                first.ListOfArrayItem.Selected = true;
                layoutMenu.Show(Window.LayoutView(window), 10, 10);
                Window.Click(layoutMenu, "Edit Array");
                Assert.Equal("Array Properties", Tabs(window).SelectedTab.Text);
                Assert.Equal(first.ID, properties.BeamWare2ArrayID);
                Tabs(window).SelectedIndex = 0;
                first.ListOfArrayItem.Selected = true;
                layoutMenu.Show(Window.LayoutView(window), 10, 10);
                Window.Click(layoutMenu, "Remove Array");
                Assert.Equal(0, project.ArrayCount);
            });
        }

        private static void Edit(FormBeamWare2 window, RHArray array)
        {
            // Builds the same item text from ArrayTypeStr, so any array can be edited by its menu
            // item.
            Window.Click(window, "Project", "Edit Array", array.Description + " (" + array.ArrayTypeStr + ")");
        }

        [Fact]
        public void TheEditedArraySwitchesBetweenTypesWithEachArraysValues()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                RHProject project = Window.Project(window);
                foreach (string type in new[] { "IC32", "IC8", "IC16" }) Window.Click(window, "Project", "Add Array", type);
                LineArrayApplication properties = Window.Find<LineArrayApplication>(window);
                Edit(window, project.getArray(0));
                SBProperties scene = properties.getProjectProperties();
                scene.setValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", -10f);
                // This −10° on array 0 must survive editing the two other arrays and come back
                // when array 0 is edited again.
                properties.setProjectProperties(scene);
                // The IC32's beam starts at a centre the IC8 does not have.
                foreach (int i in new[] { 1, 2, 0 })
                {
                    RHArray array = project.getArray(i);
                    Edit(window, array);
                    scene = properties.getProjectProperties();
                    Assert.Equal(array.ID, properties.BeamWare2ArrayID);
                    // Each switch must show the edited array's ID, type, beam centre and angle,
                    // not the previous array's.
                    Assert.Equal(array.ArrayType, RHArray.getIndexFromBW1FixingObject(scene.getValue("Szene.LineArrays[0].FixingObject.Identifier", "")));
                    Assert.Equal(array.Lobes[0].BeamCenter, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[0].SelectedCenter", -1));
                    Assert.Equal(array.Lobes[0].Degrees, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", 99f), 1);
                }
                Assert.Equal(-10f, project.getArray(0).Lobes[0].Degrees, 1);
                Tabs(window).SelectedIndex = 0;
            });
        }

        [Fact]
        public void TheSideViewFollowsAnEditOnThePropertiesTab()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                // The tab stays closed while the project has no array.
                ui.ExpectMessage(DialogResult.OK);
                Tabs(window).SelectedIndex = 1;
                Assert.Equal(0, Tabs(window).SelectedIndex);
                Window.Click(window, "Project", "Add Array", "IC8");
                Edit(window, Window.Project(window).getArray(0));
                SideView side = Window.Find<LineArrayApplication>(window).panelMainView.SideView;
                // With the IC8's default height the fitted view's bottom lies between 3 and 14.
                Assert.InRange(side.RealArea.Bottom, 3, 14);
                TextBox height = (TextBox)window.Controls.Find("textBoxPickY", true)[0];
                height.Text = "15.00";
                // OnLeave is protected; raising it makes the text box commit the typed 15.00 as if
                // focus had left it.
                typeof(Control).GetMethod("OnLeave", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                    .Invoke(height, new object[] { EventArgs.Empty });
                // The view is fitted around the array again.
                Assert.InRange(side.RealArea.Bottom, 15.3, 30);
                Tabs(window).SelectedIndex = 0;
            });
        }

        [Fact]
        public void ArraysLoadedOneAfterAnotherLeaveOneLevelViewPerAudienceArea()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                RHProject project = Window.Project(window);
                Window.Click(window, "Project", "Add Array", "IC8");
                Window.Click(window, "Project", "Add Array", "IC16");
                // Loading arrays 0, 1 and 0 in turn must not add level-view tabs: only "All Areas"
                // and one tab for the single audience area remain.
                foreach (int i in new[] { 0, 1, 0 }) Edit(window, project.getArray(i));
                TabControl levelViews = Window.All<TabControl>(Window.Find<LineArrayApplication>(window)).Single();
                Assert.Equal(new[] { "All Areas", "Audience Area 1" }, levelViews.TabPages.Cast<TabPage>().Select(p => p.Text).OrderBy(t => t));
                Assert.True(levelViews.SelectedTab.Visible);
                Tabs(window).SelectedIndex = 0;
            });
        }

        [Fact]
        public void AnAngleTypedForOneArrayStaysWithIt()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                RHProject project = Window.Project(window);
                Window.Click(window, "Project", "Add Array", "IC16");
                Window.Click(window, "Project", "Add Array", "IC16");
                Edit(window, project.getArray(0));
                TextBox angle = (TextBox)window.Controls.Find("textBoxDegrees1", true)[0];
                // The window is activated and the box focused first, since the test requires the
                // angle box to hold focus before the key press.
                window.Activate();
                angle.Focus();
                Assert.True(angle.Focused);
                angle.Text = "20";
                // A carriage return sent through OnKeyPress commits the typed 20 to the first
                // array.
                typeof(Control).GetMethod("OnKeyPress", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)
                    .Invoke(angle, new object[] { new KeyPressEventArgs('\r') });
                Edit(window, project.getArray(1));
                Edit(window, project.getArray(0));
                // The second array keeps its 0°, while the first keeps 20° after switching away
                // and back.
                Assert.Equal(0f, project.getArray(1).Lobes[0].Degrees, 1);
                Assert.Equal(20f, project.getArray(0).Lobes[0].Degrees, 1);
                Tabs(window).SelectedIndex = 0;
            });
        }

        [Fact]
        public void OnThePropertiesTabTheMainViewMenuHoldsTheDesignersItems()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                Window.Click(window, "Project", "Add Array", "IC8");
                Edit(window, Window.Project(window).getArray(0));
                ToolStripMenuItem view = (ToolStripMenuItem)Window.Item(window.MainMenuStrip, "View");
                // On the properties tab the main View menu shows exactly these four items,
                // ignoring hidden items and items with empty text.
                Assert.Equal(new[] { "SPL Mapping...", "Show Level Views", "Scales...", "Appearance..." },
                    view.DropDownItems.Cast<ToolStripItem>().Where(i => i.Available && i.Text != "").Select(i => i.Text));
                // None of the designer's own menu strips may be visible; their items appear in the
                // main menu.
                Assert.DoesNotContain(Window.All<MenuStrip>(Window.Find<LineArrayApplication>(window)), s => s.Visible);
                Tabs(window).SelectedIndex = 0;
                // Once the tab is left, the View menu offers the main window's "List of Arrays"
                // again.
                Assert.NotNull(Window.Item(window.MainMenuStrip, "View", "List of Arrays"));
            });
        }

        [Fact]
        public void SplMappingRunsToItsEndAndShowsTheMap()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                Window.Click(window, "Project", "Add Array", "IC8");
                Edit(window, Window.Project(window).getArray(0));
                // The handler is registered before the menu click that opens the dialog, and it
                // chooses low resolution.
                ui.Expect<FormStartMapping>(f =>
                {
                    Window.All<Button>(f).First(b => b.Text == "Low Resolution").PerformClick();
                    // The dialog closes itself when the map is done; one that never ends is cancelled.
                    Timer stop = new Timer { Interval = 60000 };
                    stop.Tick += delegate { stop.Stop(); f.DialogResult = DialogResult.Cancel; };
                    stop.Start();
                });
                Window.Click(window, "View", "SPL Mapping...");
                ExtendedSideView map = Window.Find<LineArrayApplication>(window).panelMainView;
                // After the dialog returns, mapping is on and a map bitmap exists.
                Assert.True(map.ShowMapping);
                Assert.NotNull(map.aktBitmap);
                Tabs(window).SelectedIndex = 0;
            });
        }

        [Fact]
        public void DesignByArrayPropertiesTakesTheTypeChosenOnTheTab()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                RHProject project = Window.Project(window);
                Window.Click(window, "Project", "Add Array", "IC16");
                Window.Click(window, "Project", "Add Array", "Design by Array Properties");
                Assert.Equal("Array Properties", Tabs(window).SelectedTab.Text);
                EditorLineArray editor = Window.Find<LineArrayApplication>(window).panelICConfiguration;
                // The Setup box is enabled only while the array is being designed by its
                // properties.
                ComboBox setup = editor.comboBoxSetup.ComboBox;
                Assert.True(setup.Enabled);

                // The side view and the beam centres follow the type chosen in the Setup box.
                setup.SelectedItem = setup.Items.Cast<object>().First(t => t.ToString() == "IC8");
                float ic8 = editor.myLineArray.GetBoundingBox().Height;
                setup.SelectedItem = setup.Items.Cast<object>().First(t => t.ToString() == "IC32");
                // Choosing IC32 must make the array more than three times as tall as IC8 and give
                // 32 beam centres.
                Assert.True(editor.myLineArray.GetBoundingBox().Height > 3 * ic8);
                Assert.Equal(32, editor.myLineArray.LobeParameter.Lobes[0].getAllCenters().Length);

                // Editing another array applies the design; the placed array's type stays fixed.
                Window.Click(window, "Project", "Edit Array", project.getArray(0).Description + " (IC16)");
                Assert.Equal(RHArrayType.IC32, project.getArray(1).ArrayType);
                Assert.False(setup.Enabled);
                Tabs(window).SelectedIndex = 0;
            });
        }

        [Fact]
        public void BeamSetupIsCopiedFromAnotherArrayOfTheSameType()
        {
            ui.Run(() =>
            {
                FormBeamWare2 window = Window.Open();
                RHProject project = Window.Project(window);
                Window.Click(window, "Project", "Add Array", "IC16");
                Window.Click(window, "Project", "Add Array", "IC8");
                Window.Click(window, "Project", "Add Array", "IC16");
                RHArray source = project.getArray(0);
                SBProperties scene = new SBProperties();
                // Saving to a string and loading it into a new property set copies the scene, so
                // the changes below start from a separate object that is then assigned to the
                // source array.
                scene.loadFromString(source.BeamWare1Properties.saveToString());
                scene.setValue("Szene.LineArrays[0].LobeParameter.LobeCount", 2);
                scene.setValue("Szene.LineArrays[0].LobeParameter.Lobes[1].Degrees", 20f);
                source.BeamWare1Properties = scene;

                RHArray target = project.getArray(2);
                // The target is opened directly through editArray instead of the menu.
                window.editArray(target);
                List<string> offered = null;
                // The selection dialog's handler records the offered arrays, picks the first and
                // confirms with OK.
                ui.Expect<FormSelectArray>(f =>
                {
                    ListBox arrays = Window.Find<ListBox>(f);
                    offered = arrays.Items.Cast<object>().Select(a => a.ToString()).ToList();
                    arrays.SelectedIndex = 0;
                    f.DialogResult = DialogResult.OK;
                });
                Window.Click(window, "Array", "Copy Beam Setup from other Array...");
                // Only the other IC16 is offered: not the IC8 and not the array being edited.
                Assert.Equal(new[] { source.DescriptionWithType }, offered);
                // Leaving the tab commits the copied setup, so the target's two lobes and its 20°
                // angle are checked only after this.
                Tabs(window).SelectedIndex = 0;
                Assert.Equal(2, target.Lobes.Count);
                Assert.Equal(20f, target.Lobes[1].Degrees, 1);
            });
        }
    }
}
