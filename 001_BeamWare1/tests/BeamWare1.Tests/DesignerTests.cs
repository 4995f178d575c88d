/*
 * Drives the beam designer window headlessly with scenes from ColumnRecordTests.Scene and checks
 * that edits reach the side view, the computed levels, the mapping bitmap, the level view and the
 * saved scene. Designer gives every test a window of the same size with the change flag cleared,
 * so later assertions see only the test's own edits. Computed results come through the pressure
 * calculator's event, and WaitFor pumps the message loop until a counter kept by the test reaches
 * the expected value, so each test needs one new result per edit in the order it counts them. The
 * static constructor puts the data files in place first.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using BeamWare1;
using BwBase;
using BwBase.BeamWare1;
using Xunit;

namespace BeamWare1.Tests
{
    /// <summary>The beam steering designer as DALROTO's Beam Steering window holds it.</summary>
    public class DesignerTests
    {
        static DesignerTests() { HostFolder.Prepare(); }

        private static LineArrayApplication Designer(SBProperties scene)
        {
            LineArrayApplication app = new LineArrayApplication();
            // A fixed window size keeps side-view and mapping geometry the same from run to run.
            app.Size = new Size(996, 699);
            app.setProjectProperties(scene);
            // Loading the scene is expected to count as a change, so it is cleared here; the edit
            // test then relies on changeMade turning true only through its edits.
            app.Project.changeMade = false;
            return app;
        }

        private static Bitmap SideView(LineArrayApplication app)
        {
            // The side view is drawn into a fixed 400×300 bitmap, so two renders can be compared
            // pixel by pixel.
            Bitmap b = new Bitmap(400, 300);
            using (Graphics g = Graphics.FromImage(b))
                app.panelMainView.SideView.drawSideviewOnGraphics(g, b.Width, b.Height, true);
            return b;
        }

        /// <summary>
        /// Counts differing pixels, walking the first bitmap's size; both come from SideView, so
        /// the sizes match.
        /// </summary>
        private static int Differences(Bitmap a, Bitmap b)
        {
            int n = 0;
            for (int x = 0; x < a.Width; x++)
                for (int y = 0; y < a.Height; y++)
                    if (a.GetPixel(x, y) != b.GetPixel(x, y)) n++;
            return n;
        }

        /// <summary>Waits, pumping messages, until the calculator reports a result.</summary>
        private static void WaitFor(Func<bool> done)
        {
            // Waits up to 60 seconds, processing window messages every 20 ms so work delivered
            // through the message queue can finish; the final assert fails the test on timeout.
            DateTime end = DateTime.Now.AddSeconds(60);
            while (!done() && DateTime.Now < end)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }
            Assert.True(done());
        }

        [Fact]
        public void EditingBeamsMovesThemInTheSideViewAndTheScene()
        {
            LineArrayApplication app = Designer(ColumnRecordTests.Scene(1));
            // Before any edit the beam-count box offers "2" as its second entry; after LobeCount
            // becomes 2 it must select index 1.
            Assert.Equal("2", app.panelICConfiguration.comboBoxLobeCount.Items[1]);
            int sideViewChanges = 0;
            app.Project.SideViewChangedEvent += delegate { sideViewChanges++; };
            Bitmap before = SideView(app);

            LobeParameter lp = app.Project.Array.LobeParameter;
            lp.LobeCount = 2;
            lp.Lobes[1].BeamCenter = 3;
            lp.Lobes[1].LobeSize = 30;
            lp.Lobes[1].RelativeLevel = -6;
            lp.Lobes[1].HighPassFrequencyIndex = 4;
            lp.Lobes[0].BeamAngle = 25;

            // Six property edits follow, each expected to raise the side-view event at least once
            // and leave the drawing more than 50 pixels different.
            Assert.True(sideViewChanges >= 6);
            Assert.True(app.Project.changeMade);
            Assert.True(Differences(before, SideView(app)) > 50);
            Assert.Equal(1, app.panelICConfiguration.comboBoxLobeCount.SelectedIndex);
            // A beam steered up by 25 degrees aims above its centre.
            Assert.True(lp.Lobes[0].FocalPoint.Y > lp.Lobes[0].CenterPosition.Y);

            lp.Lobes[1].IsAngleControlled = false;
            // The focus is 10 across and 10 below the beam centre, so the angle is atan(−10/10) =
            // −45°.
            lp.Lobes[1].FocalPoint = new PointF(10, lp.Lobes[1].CenterPosition.Y - 10);
            Assert.Equal(-45f, lp.Lobes[1].BeamAngle, 2);

            // The saved scene must carry every edit: the focused beam stores IsDegrees 0 and its
            // derived −45° angle.
            SBProperties scene = app.getProjectProperties();
            Assert.Equal(2, scene.getValue("Szene.LineArrays[0].LobeParameter.LobeCount", 0));
            Assert.Equal(25f, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", 0f));
            Assert.Equal(3, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[1].SelectedCenter", 0));
            Assert.Equal(30, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[1].LobeSize", 0));
            Assert.Equal(0, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[1].IsDegrees", 1));
            Assert.Equal(-45f, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[1].Degrees", 0f), 2);
            Assert.Equal(4, scene.getValue("Szene.LineArrays[0].LobeParameter.Lobes[1].HighPassFrequencyIndex", 0));
            Assert.Equal("frameDCC-16", scene.getValue("Szene.LineArrays[0].FixingObject.Identifier", ""));
        }

        [Fact]
        public void LevelsAlongTheAudienceAreaFollowTheBeamAndThePreEqEvensThem()
        {
            LineArrayApplication app = Designer(ColumnRecordTests.Scene(1));
            PressureCalculator calc = app.Project.AreaPressureCalculator;
            int results = 0;
            calc.PressureCalculatorEvent += delegate { results++; };
            // The first result comes from the calculation started when the scene was loaded; each
            // later edit must add exactly one.
            WaitFor(() => results == 1);
            LobeParameter lp = app.Project.Array.LobeParameter;

            // Steered 8 degrees up, then aimed at the area's near end, 8 degrees below the beam's centre.
            lp.Lobes[0].BeamAngle = 8;
            WaitFor(() => results == 2);
            float[] up = calc.getAudienceAreaPegel(0, false, 10, 1, false);

            lp.Lobes[0].IsAngleControlled = false;
            lp.Lobes[0].FocalPoint = new PointF(5, 1.7f);
            WaitFor(() => results == 3);
            float[] aimed = calc.getAudienceAreaPegel(0, false, 10, 1, false);
            Assert.True(aimed.Length > 100);
            // Aiming at the area's near end must raise the mean level along the area by more than
            // 3 over the beam only steered up.
            Assert.True(Mean(aimed) > Mean(up) + 3);

            // Ticking the first pre-EQ box puts area 0 into PreEQAreas and starts a fourth
            // calculation.
            app.panelICConfiguration.checkBoxPreEQ1.Checked = true;
            Assert.Equal(new List<int> { 0 }, app.Project.Array.PreEQAreas);
            WaitFor(() => results == 4);
            float[] preeq = app.Project.Array.PreEQ;
            Assert.Equal(31, preeq.Length);
            // The pre-EQ only cuts: all 31 values are at most 0 and at least one is below −1, and
            // the saved scene records the count.
            Assert.All(preeq, v => Assert.True(v <= 0));
            Assert.True(Array.Exists(preeq, v => v < -1));
            SBProperties scene = app.getProjectProperties();
            Assert.Equal(31, scene.getValue("Szene.LineArrays[0].PreEQ.Count", 0));
        }

        /// <summary>
        /// An empty array would give 0/0, which is NaN for floats; the callers first check the
        /// length is over 100.
        /// </summary>
        private static float Mean(float[] v)
        {
            float s = 0;
            foreach (float x in v) s += x;
            return s / v.Length;
        }

        [Fact]
        public void MappingBitmapColoursTheSideView()
        {
            LineArrayApplication app = Designer(ColumnRecordTests.Scene(1));
            ExtendedSideView view = app.panelMainView;
            // Resolution level 0 is set before mapping is switched on, so the map is computed at
            // that level.
            view.myPressureCalculator.BitmapResolutionLevel = 0;
            view.ShowMapping = true;
            WaitFor(() => view.aktBitmap != null);
            Assert.True(view.ShowMapping);
            Bitmap map = view.aktBitmap;
            // The map spans the side view's drawing width; sampling every fourth pixel must find
            // more than five colours.
            Assert.Equal(view.SideView.DrawAreaReal.Width, map.Width);
            HashSet<Color> colours = new HashSet<Color>();
            for (int x = 0; x < map.Width; x += 4)
                for (int y = 0; y < map.Height; y += 4)
                    colours.Add(map.GetPixel(x, y));
            Assert.True(colours.Count > 5);
        }

        [Fact]
        public void TheLevelViewReleasesTheBitmapOfItsLastPaint()
        {
            LineArrayApplication app = Designer(ColumnRecordTests.Scene(1));
            int results = 0;
            app.Project.AreaPressureCalculator.PressureCalculatorEvent += delegate { results++; };
            // The level view reads calculator results, so it is made only after the first result
            // has arrived.
            WaitFor(() => results == 1);
            LocationLevelView view = new LocationLevelView(app.Project);
            view.Size = new Size(300, 160);
            Bitmap first = view.PaintBitmap;
            Assert.NotNull(first);
            using (Bitmap b = new Bitmap(300, 160))
            using (Graphics g = Graphics.FromImage(b))
                typeof(Control).GetMethod("OnPaint", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(view, new object[] { new PaintEventArgs(g, new Rectangle(0, 0, 300, 160)) });
            Assert.NotSame(first, view.PaintBitmap);
            // A disposed bitmap has no size left to read.
            Assert.Throws<ArgumentException>(() => first.Width);
        }

        [Fact]
        public void WithoutAutoFitTheSideViewKeepsItsAreaWhenResized()
        {
            // Three resizes to other aspect ratios and back must leave RealArea equal to three
            // decimals once AutoFit is off.
            LineArrayApplication app = Designer(ColumnRecordTests.Scene(1));
            SideView view = app.panelMainView.SideView;
            view.AutoFit = false;
            RectangleF area = view.RealArea;
            // Resized to other shapes and back, the view shows the same area again.
            app.Size = new Size(600, 900);
            app.Size = new Size(1200, 400);
            app.Size = new Size(996, 699);
            Assert.Equal(area.X, view.RealArea.X, 3);
            Assert.Equal(area.Y, view.RealArea.Y, 3);
            Assert.Equal(area.Width, view.RealArea.Width, 3);
            Assert.Equal(area.Height, view.RealArea.Height, 3);
        }

        [Fact]
        public void AutoFocusSpreadsTheBeamsOverTheAudienceArea()
        {
            LineArrayApplication app = Designer(ColumnRecordTests.Scene(2));
            // With two beams the test expects centres 4 and 12 and both beams focused at ear
            // height inside the area's X range.
            app.autoFocus(false, true, 0);
            LobeParameter lp = app.Project.Array.LobeParameter;
            Assert.Equal(4, lp.Lobes[0].BeamCenter);
            Assert.Equal(12, lp.Lobes[1].BeamCenter);
            AudienceArea area = app.Project.GetAudienceArea(0);
            foreach (SingleLobeParameter lobe in lp.Lobes)
            {
                Assert.False(lobe.IsAngleControlled);
                // The focal X is shifted by the array's Position.Y before it is compared with the
                // area's X range, allowing 1 cm either side.
                float x = lobe.FocalPoint.X + (float)app.Project.Array.Position.Y;
                Assert.InRange(x, area.P1.X - 0.01f, area.P2.X + 0.01f);
                Assert.Equal(area.EarHeight, lobe.FocalPoint.Y, 2);
            }
            Assert.NotEqual(lp.Lobes[0].FocalPoint, lp.Lobes[1].FocalPoint);

            // With these arguments both beams are expected to move to centre 7.
            app.autoFocus(true, false, 7);
            Assert.Equal(7, lp.Lobes[0].BeamCenter);
            Assert.Equal(7, lp.Lobes[1].BeamCenter);

            // With one beam the dialog has no Max Power; clicking its description leaves it unchosen.
            FormAutoFocus dlg = new FormAutoFocus(false);
            Control label = dlg.Controls.Find("label2", false)[0];
            // OnClick is protected, so the label's click is raised through reflection.
            typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(label, new object[] { EventArgs.Empty });
            Assert.False(dlg.IsMaxPower);

            // The second area lies on a line through the array, so it has no size until the array
            // point is moved up 5 cm: the beams then go where they go from there.
            float[] x1 = { 5, 20 }, y1 = { 0, 2 }, x2 = { 15, 30 }, y2 = { 0, 2 };
            Point3D[] onTheLine, above;
            // x1/y1 hold each area's first point and x2/y2 its second, so area two runs from (20,
            // 2) to (30, 2), level with the 2 passed here; the second call lifts that to 2.05 and
            // all four results must match to three decimals.
            Geometry2D.AutoFocusHelper(4, 0, 2, x1, y1, x2, y2, out onTheLine);
            Geometry2D.AutoFocusHelper(4, 0, 2.05f, x1, y1, x2, y2, out above);
            for (int i = 0; i < 4; i++)
            {
                Assert.Equal(above[i].Y, onTheLine[i].Y, 3);
                Assert.Equal(above[i].Z, onTheLine[i].Z, 3);
            }
        }
    }
}
