/*
 * Builds the designer control around one BW1Project. The constructor creates the editor, side
 * view, mapping settings, audience-area panels and docked level views and registers each with the
 * project. The project's property notifications come back to OnProjectPropertyChanged. The private
 * AddAudienceArea and RemoveAudienceArea keep the project's area list, the group boxes and the
 * per-area level views in the same order. setProjectProperties and setLobeProperties load a
 * scene's Szene keys with the static SuspendEvents counter raised, then call refresh to redraw and
 * recalculate. getProjectProperties writes the same keys back, and the docking methods hide, show
 * and persist the level views.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using BwBase;
using BwBase.BeamWare1;
using Crownwood.Magic.Common;
using Crownwood.Magic.Docking;
using Microsoft.Win32;

namespace BeamWare1
{
    /// <summary>
    /// The beam steering designer for one line array: the array and beam editor on the left, the
    /// side view with the SPL settings in the middle, the audience areas on the right, the level
    /// views docked below and the name and description at the bottom. A scene (SBProperties,
    /// "Szene.*") goes in through setProjectProperties and comes out through getProjectProperties.
    /// </summary>
    public class LineArrayApplication : UserControl
    {
        public const string MESSAGEBOXTITLE = "BeamWare";

        /// <summary>
        /// This is the default ear height and focal-point height when a scene lacks them; changing
        /// it in ApplySettings leaves already loaded areas as they are.
        /// </summary>
        public static float GlobalEarHeight = 1.7f;
        public static float EarHeightSitting = 1.2f;
        public static float EarHeightStanding = 1.7f;
        /// <summary>While not 0, the model raises no events; each increment is paired with a decrement.</summary>
        public static int SuspendEvents = 0;
        public static bool DisableCalculations = false;
        public static bool EndApplication = false;
        /// <summary>
        /// Loaded once when the class is first used, so the constructor's Draw* defaults come from
        /// it.
        /// </summary>
        public static SettingsApplication Settings = LoadSettings();
        /// <summary>The project of the designer created last.</summary>
        public static BW1Project ProjectStatic;

        public EditorLineArray panelICConfiguration;
        public EditorProjectStatus panelProjectStatus;
        public ExtendedSideView panelMainView;
        public MappingSettings panelMappingSettings;
        public MenuStrip menuStripArray;
        public MenuStrip menuStripView;
        public ToolStripMenuItem hiddenShowPreEQlevelToolStripMenuItem;

        private readonly BW1Project project;
        private readonly Panel panelAudienceAreas;
        private readonly CALDATO.FixedDockingManager dockingManager;
        private readonly ContentLocationLevelView contentLocationLevelView;
        /// <summary>
        /// areaContents[i] is the level view of project.GetAudienceArea(i); RemoveAudienceArea
        /// depends on this index match.
        /// </summary>
        private readonly List<ContentAudienceAreaPegel> areaContents = new List<ContentAudienceAreaPegel>();
        /// <summary>
        /// Non-null only while hideContents is in effect, holding the contents that were visible
        /// then.
        /// </summary>
        private List<Content> hiddenContents = null;
        /// <summary>
        /// The array id carried through the scene unchanged; it stays 0 until a scene sets it.
        /// </summary>
        private uint beamWare2ArrayID = 0;

        public event EventHandler ShowOptions;
        public event CopySetupEventHandler CopySetupRequest;

        private bool isFixedArrayType;
        /// <summary>While set, the editor's Setup box (the array type) is greyed.</summary>
        public bool IsFixedArrayType
        {
            get { return isFixedArrayType; }
            set
            {
                isFixedArrayType = value;
                panelICConfiguration.comboBoxSetup.Enabled = !value;
                // Mono leaves the focus, and with it the arrow keys, on a box greyed while focused.
                if (value && panelICConfiguration.comboBoxSetup.ContainsFocus) panelICConfiguration.SelectNextControl(panelICConfiguration.comboBoxSetup, true, true, true, true);
            }
        }
        public bool EngineeringMode { get; set; }
        public string ProjectFileName { get; set; }

        private static SettingsApplication LoadSettings()
        {
            SettingsApplication s = new SettingsApplication();
            s.load();
            return s;
        }

        public LineArrayApplication()
        {
            project = new BW1Project();
            ProjectStatic = project;
            SuspendLayout();

            panelMainView = new ExtendedSideView();
            panelMainView.Dock = DockStyle.Fill;
            panelMainView.SideView.AutoFit = true;
            panelMainView.SideView.DrawLevelLines = Settings.DrawLevelLines;
            panelMainView.SideView.DrawGrid = Settings.DrawGrid;
            panelMainView.SideView.DrawAxis = Settings.DrawAxis;
            panelMainView.SideView.DrawFocalPoint = Settings.DrawFocalPoint;
            panelMainView.SideView.DrawOpeningAngle = Settings.DrawOpeningAngle;
            panelMainView.SideView.DrawSteeringAngle = Settings.DrawSteeringAngle;

            panelMappingSettings = new MappingSettings();
            panelMappingSettings.Dock = DockStyle.Top;
            panelMappingSettings.SideView = panelMainView;

            Panel center = new Panel();
            center.Dock = DockStyle.Fill;
            // WinForms docks the last-added control first, so panelMainView, added first, fills
            // what remains under panelMappingSettings.
            center.Controls.Add(panelMainView);
            center.Controls.Add(panelMappingSettings);

            panelICConfiguration = new EditorLineArray();
            panelICConfiguration.Dock = DockStyle.Left;
            panelICConfiguration.buttonAutoFocus.Click += buttonAutoFocus_Click;

            panelAudienceAreas = new Panel();
            panelAudienceAreas.Dock = DockStyle.Right;
            panelAudienceAreas.Width = 160;
            panelAudienceAreas.AutoScroll = true;

            panelProjectStatus = new EditorProjectStatus();
            panelProjectStatus.Dock = DockStyle.Bottom;

            BuildMenus();

            // The same rule holds here. The menu strip, added last, takes the top edge first. The
            // bottom status panel, the left editor and the right area list follow, and the centre
            // panel fills the rest.
            Controls.Add(center);
            Controls.Add(panelAudienceAreas);
            Controls.Add(panelICConfiguration);
            Controls.Add(panelProjectStatus);
            Controls.Add(menuStripArray);

            dockingManager = new CALDATO.FixedDockingManager(this, VisualStyle.IDE);
            // With center as the inner control, the level views dock around the centre panel.
            dockingManager.InnerControl = center;
            contentLocationLevelView = new ContentLocationLevelView(dockingManager, new LocationLevelView(project));
            contentLocationLevelView.DisplaySize = new Size(300, 160);
            dockingManager.Contents.Add(contentLocationLevelView);
            dockingManager.AddContentWithState(contentLocationLevelView, State.DockBottom);

            // Wiring happens after all panels exist: the editors and the side view get the
            // project, and project property notifications go to OnProjectPropertyChanged.
            panelICConfiguration.registerLineArray(project.Array);
            panelProjectStatus.registerProject(project);
            panelMainView.Project = project;
            panelMainView.SideView.registerProject(project);
            project.SBPropertyChangedEvent += OnProjectPropertyChanged;
            SBTools.FrequencyChangedEvent += panelMappingSettings.updateComboboxes;
            SBTools.UnitChangedEvent += OnUnitChanged;

            // Every new designer starts with one area from x 5 to x 20 at height 0.
            AddAudienceArea(new AudienceArea(project, "Audience Area 1", 5, 0, 20, 0));
            ResumeLayout();
        }

        private void BuildMenus()
        {
            menuStripArray = new MenuStrip();
            ToolStripMenuItem arrayMenu = new ToolStripMenuItem("&Array");
            arrayMenu.DropDownItems.Add("Add Audience Area", null, delegate { addAudienceArea(); });
            arrayMenu.DropDownItems.Add("Remove Selected Audience Area", null, delegate { removeSelectedAudienceArea(); });
            arrayMenu.DropDownItems.Add(new ToolStripSeparator());
            arrayMenu.DropDownItems.Add("Auto-Focus...", null, buttonAutoFocus_Click);
            arrayMenu.DropDownItems.Add("Copy Beam Setup from other Array...", null, delegate
            {
                // The host receives the array type key and this array's id; without a subscriber
                // the item does nothing.
                if (CopySetupRequest != null) CopySetupRequest(this, new CopySetupEventArgs(project.Array.FixingObject.Key, beamWare2ArrayID));
            });
            menuStripArray.Items.Add(arrayMenu);

            // One strip holds both menus: a host merges them into its own menu, and Mono merges a
            // strip into one target only once.
            menuStripView = menuStripArray;
            ToolStripMenuItem viewMenu = new ToolStripMenuItem("&View");
            // Replace makes the merged View menu replace a host item with the same text instead of
            // being added beside it.
            viewMenu.MergeAction = MergeAction.Replace;
            viewMenu.DropDownItems.Add("SPL Mapping...", null, delegate
            {
                FormStartMapping dlg = new FormStartMapping();
                dlg.ExtendedSideview = panelMainView;
                dlg.ShowDialog(this);
                // The comboboxes are refreshed after the dialog closes, whatever its result.
                panelMappingSettings.updateComboboxes();
            });
            viewMenu.DropDownItems.Add("Show Level Views", null, delegate { showContents(); });
            viewMenu.DropDownItems.Add(new ToolStripSeparator());
            // ShowOptions receives the page name as its sender argument.
            viewMenu.DropDownItems.Add("Scales...", null, delegate { if (ShowOptions != null) ShowOptions("Scales", EventArgs.Empty); });
            viewMenu.DropDownItems.Add("Appearance...", null, delegate { if (ShowOptions != null) ShowOptions("Appearance", EventArgs.Empty); });
            // The item stays out of sight in the menu; it lists the pre-EQ per band.
            hiddenShowPreEQlevelToolStripMenuItem = new ToolStripMenuItem("Show Pre-EQ Levels", null, hiddenShowPreEQlevelToolStripMenuItem_Click);
            hiddenShowPreEQlevelToolStripMenuItem.ShortcutKeys = Keys.Control | Keys.Shift | Keys.P;
            hiddenShowPreEQlevelToolStripMenuItem.Visible = false;
            viewMenu.DropDownItems.Add(hiddenShowPreEQlevelToolStripMenuItem);
            menuStripView.Items.Add(viewMenu);
        }

        #region properties

        public BW1Project Project
        {
            get { return project; }
        }

        public ComboBox ComboBoxArrays
        {
            get { return panelICConfiguration.comboBoxArrays; }
        }

        /// <summary>The id of the array (RHArray.ID) the scene came from.</summary>
        public uint BeamWare2ArrayID
        {
            get { return beamWare2ArrayID; }
        }

        #endregion

        #region audience areas

        private void AddAudienceArea(AudienceArea area)
        {
            project.AddAudienceArea(area);
            // Each new box is docked Top and brought to front, so it is docked last and appears
            // below the existing ones, and the boxes read top-down in area order.
            area.MyPropertiesGroupBox.Dock = DockStyle.Top;
            panelAudienceAreas.Controls.Add(area.MyPropertiesGroupBox);
            area.MyPropertiesGroupBox.BringToFront();
            area.MyPropertiesGroupBox.Click += delegate { area.IsSelected = true; };
            // One level view per area, docked at the bottom and appended to areaContents at the
            // same index as the area in the project.
            ContentAudienceAreaPegel content = new ContentAudienceAreaPegel(dockingManager, area.LevelView);
            dockingManager.Contents.Add(content);
            dockingManager.AddContentWithState(content, State.DockBottom);
            areaContents.Add(content);
            panelICConfiguration.SetNumberOfAudienceAreas(project.AudienceAreaCount);
        }

        private void RemoveAudienceArea(AudienceArea area)
        {
            // The index is found before project.RemoveAudienceArea shifts the list, so
            // areaContents[i] is still the matching level view; an area not in the project is
            // ignored.
            int i = 0;
            while (i < project.AudienceAreaCount && project.GetAudienceArea(i) != area) i++;
            if (i == project.AudienceAreaCount) return;
            project.RemoveAudienceArea(area);
            panelAudienceAreas.Controls.Remove(area.MyPropertiesGroupBox);
            dockingManager.HideContent(areaContents[i]);
            dockingManager.Contents.Remove(areaContents[i]);
            // Dropping the view from hiddenContents keeps showContents from showing a removed view
            // again.
            if (hiddenContents != null) hiddenContents.Remove(areaContents[i]);
            areaContents.RemoveAt(i);
            panelICConfiguration.SetNumberOfAudienceAreas(project.AudienceAreaCount);
            // Each remaining area refreshes its dialog once the list has changed.
            for (int j = 0; j < project.AudienceAreaCount; j++) project.GetAudienceArea(j).updateDialog();
        }

        /// <summary>Adds an area behind the last one, up to three (the pre-EQ and the column record hold three).</summary>
        private void addAudienceArea()
        {
            if (project.AudienceAreaCount >= 3) return;
            // The new area starts at the farthest P2.X, at least 5, and is 10 long. Areas ending
            // at 20 and 35 give a new one from 35 to 45, named after the new count, for example
            // Audience Area 3.
            float x = 5;
            for (int i = 0; i < project.AudienceAreaCount; i++) x = Math.Max(x, project.GetAudienceArea(i).P2.X);
            AddAudienceArea(new AudienceArea(project, "Audience Area " + (project.AudienceAreaCount + 1), x, 0, x + 10, 0));
            // Update recalculates the levels with the new area included.
            project.Update();
        }

        private void removeSelectedAudienceArea()
        {
            for (int i = 0; i < project.AudienceAreaCount; i++)
            {
                // Only the first selected area is removed, and never the last one left. Its group
                // box and level view are removed when an AudienceArea.delete notification reaches
                // OnProjectPropertyChanged.
                if (project.GetAudienceArea(i).IsSelected && project.AudienceAreaCount > 1)
                {
                    project.GetAudienceArea(i).Remove(this, EventArgs.Empty);
                    return;
                }
            }
        }

        private void OnProjectPropertyChanged(string property, object sender)
        {
            // delete is the one notification BW1Project passes even during suspended events. The
            // area's panel, level view and project entry are removed, then the levels are
            // recalculated.
            if (property == "AudienceArea.delete")
            {
                RemoveAudienceArea((AudienceArea)sender);
                project.Update();
            }
            else if (property == "AudienceArea.Selected" && sender is AudienceArea && ((AudienceArea)sender).IsSelected)
            {
                for (int i = 0; i < project.AudienceAreaCount; i++)
                    if (project.GetAudienceArea(i) != sender) project.GetAudienceArea(i).IsSelected = false;
            }
        }

        private void OnUnitChanged()
        {
            panelICConfiguration.OnUnitChanged();
            panelMainView.SideView.OnUnitChanged();
        }

        #endregion

        #region scene

        /// <summary>
        /// Key prefix of beam i: Lobe(2) gives Szene.LineArrays[0].LobeParameter.Lobes[2]. Only
        /// array 0 is read or written.
        /// </summary>
        private static string Lobe(int i)
        {
            return "Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].";
        }

        /// <summary>
        /// Shows the scene: name and description, climate, array type, position, cradle angle and
        /// pre-EQ, the beams, and the audience areas. Events stay suspended while it loads; the
        /// levels are recalculated afterwards.
        /// </summary>
        public void setProjectProperties(SBProperties scene)
        {
            // The counter is raised inside try and lowered in finally, so a failing load can't
            // leave events suspended. refresh follows the decrement because project.Update returns
            // early while the counter is non-zero.
            SuspendEvents++;
            try
            {
                project.ArrayLabel = scene.getValue("Szene.ProjectTitle", "");
                project.ProjectComment = scene.getValue("Szene.ProjectComment", "");
                // The id is read as a long and cast, matching getProjectProperties, which writes
                // it as a decimal string.
                beamWare2ArrayID = (uint)scene.getValue("Szene.BeamWare2ArrayID", 0L);
                project.Temperature = scene.getValue("Szene.Temperature", 20f);
                project.AirPressure = scene.getValue("Szene.AirPressure", 100000f);
                project.Humidity = scene.getValue("Szene.Humidity", 50f);

                LineArray array = project.Array;
                // An array type unknown to Katalog keeps the current one; a missing position gives
                // Y 0 and Z 2.
                string frame = scene.getValue("Szene.LineArrays[0].FixingObject.Identifier", array.FixingObject.Key);
                if (Katalog.GetFixingObjectType(frame) == null) frame = array.FixingObject.Key;
                array.setFixingObject(frame, scene.getValue("Szene.LineArrays[0].Position.Y", 0.0), scene.getValue("Szene.LineArrays[0].Position.Z", 2.0));
                array.SetCradleAngle(scene.getValue("Szene.LineArrays[0].CradleAngle", 0.0));
                array.RealX = scene.getValue("Szene.LineArrays[0].Real.X", 0f);
                array.RealY = scene.getValue("Szene.LineArrays[0].Real.Y", 0f);
                array.RealZ = scene.getValue("Szene.LineArrays[0].Real.Z", 0f);
                array.RealH = scene.getValue("Szene.LineArrays[0].Real.H", 0f);
                array.RealV = scene.getValue("Szene.LineArrays[0].Real.V", 0f);
                array.RealR = scene.getValue("Szene.LineArrays[0].Real.R", 0f);
                array.PreEQAreas.Clear();
                // PreEQAreas and PreEQ are both count-prefixed lists. A PreEQ count of 0 is stored
                // as null, which getProjectProperties writes back as count 0.
                for (int i = 0; i < scene.getValue("Szene.LineArrays[0].PreEQAreas.Count", 0); i++)
                    array.PreEQAreas.Add(scene.getValue("Szene.LineArrays[0].PreEQAreas[" + i + "]", 0));
                int preeqCount = scene.getValue("Szene.LineArrays[0].PreEQ.Count", 0);
                float[] preeq = new float[preeqCount];
                for (int i = 0; i < preeqCount; i++) preeq[i] = scene.getValue("Szene.LineArrays[0].PreEQ[" + i + "]", 0f);
                array.PreEQ = preeqCount > 0 ? preeq : null;

                loadLobes(scene);

                while (project.AudienceAreaCount > 0) RemoveAudienceArea(project.GetAudienceArea(0));
                int areaCount = scene.getValue("Szene.AudienceAreas.Count", 0);
                for (int i = 0; i < areaCount; i++)
                {
                    string a = "Szene.AudienceArea[" + i + "].";
                    AudienceArea area = new AudienceArea(project, scene.getValue(a + "Identifier", "Audience Area " + (i + 1)),
                        scene.getValue(a + "P1.X", 5f), scene.getValue(a + "P1.Y", 0f), scene.getValue(a + "P2.X", 20f), scene.getValue(a + "P2.Y", 0f));
                    // A missing ear height takes GlobalEarHeight, and a missing preset counts as
                    // Custom (2).
                    area.EarHeight = scene.getValue(a + "EarHeight", GlobalEarHeight);
                    area.EarHeightPreset = scene.getValue(a + "EarHeightPreset", (int)EarHeightPresetEnum.Custom);
                    AddAudienceArea(area);
                }
            }
            finally
            {
                SuspendEvents--;
            }
            refresh();
        }

        /// <summary>Takes only the beams (count, centre, size, direction, level, colour, high-pass) from the scene.</summary>
        public void setLobeProperties(SBProperties scene)
        {
            SuspendEvents++;
            try
            {
                loadLobes(scene);
            }
            finally
            {
                SuspendEvents--;
            }
            // BW1Project's side-view handler doesn't set changeMade while events are suspended, so
            // the edit is marked here.
            project.changeMade = true;
            refresh();
        }

        private void loadLobes(SBProperties scene)
        {
            LobeParameter lp = project.Array.LobeParameter;
            // LobeCount is set first, then each of the first LobeCount beams is loaded. Missing
            // keys give size 20, angle control at 0 degrees, a focal point at 10 and
            // GlobalEarHeight, level 0, high-pass index -1 and the beam's current colour.
            lp.LobeCount = scene.getValue("Szene.LineArrays[0].LobeParameter.LobeCount", 1);
            for (int i = 0; i < lp.LobeCount; i++)
            {
                // The centre is capped at the last one and defaults to the middle: with 8 centres
                // the default is 4, and a stored 10 becomes 7.
                int center = Math.Min(lp.NumberOfCenters - 1, scene.getValue(Lobe(i) + "SelectedCenter", lp.NumberOfCenters / 2));
                lp.Lobes[i].Load(center,
                    scene.getValue(Lobe(i) + "LobeSize", 20),
                    scene.getValue(Lobe(i) + "IsDegrees", 1) == 1,
                    scene.getValue(Lobe(i) + "Degrees", 0f),
                    new PointF(scene.getValue(Lobe(i) + "FocalPoint.X", 10f), scene.getValue(Lobe(i) + "FocalPoint.Y", GlobalEarHeight)),
                    scene.getValue(Lobe(i) + "RelativeLevel", 0f),
                    Color.FromArgb(scene.getValue(Lobe(i) + "FocalPointColor", lp.Lobes[i].FocalPointColor.ToArgb())),
                    scene.getValue(Lobe(i) + "HighPassFrequencyIndex", -1));
            }
        }

        /// <summary>
        /// After a load, the editors and area dialogs reread the model and the mapping is switched
        /// off. Update then redraws and recalculates the levels before the side view rereads its
        /// areas and repaints.
        /// </summary>
        private void refresh()
        {
            panelICConfiguration.updateData();
            panelICConfiguration.SetNumberOfAudienceAreas(project.AudienceAreaCount);
            panelProjectStatus.updateData();
            for (int i = 0; i < project.AudienceAreaCount; i++) project.GetAudienceArea(i).updateDialog();
            panelMainView.ShowMapping = false;
            project.Update();
            panelMainView.SideView.updateAreas();
            panelMainView.SideView.Invalidate();
        }

        /// <summary>The scene as shown, in the schema that RHArray reads and writes.</summary>
        public SBProperties getProjectProperties()
        {
            // The status panel's fields are read before the name and description are written out.
            panelProjectStatus.getData();
            SBProperties scene = new SBProperties();
            LineArray array = project.Array;
            // A format marker written with every scene.
            scene.setValue("RHBeamwareProjectVersion", "3");
            scene.setValue("Szene.ProjectTitle", project.ArrayLabel);
            scene.setValue("Szene.ProjectComment", project.ProjectComment);
            scene.setValue("Szene.BeamWare2ArrayID", beamWare2ArrayID.ToString());
            scene.setValue("Szene.AirPressure", project.AirPressure);
            scene.setValue("Szene.Temperature", project.Temperature);
            scene.setValue("Szene.Humidity", project.Humidity);
            scene.setValue("Szene.LineArrays.Count", 1);
            scene.setValue("Szene.LineArrays[0].FixingObject.Identifier", array.FixingObject.Key);
            scene.setValue("Szene.LineArrays[0].CradleAngle", array.CradleAngle);
            scene.setValue("Szene.LineArrays[0].Position.Y", array.Position.Y);
            scene.setValue("Szene.LineArrays[0].Position.Z", array.Position.Z);
            scene.setValue("Szene.LineArrays[0].Real.X", array.RealX);
            scene.setValue("Szene.LineArrays[0].Real.Y", array.RealY);
            scene.setValue("Szene.LineArrays[0].Real.Z", array.RealZ);
            scene.setValue("Szene.LineArrays[0].Real.H", array.RealH);
            scene.setValue("Szene.LineArrays[0].Real.V", array.RealV);
            scene.setValue("Szene.LineArrays[0].Real.R", array.RealR);
            // A null PreEQ is written as count 0, which setProjectProperties reads back as null.
            float[] preeq = array.PreEQ ?? new float[0];
            scene.setValue("Szene.LineArrays[0].PreEQ.Count", preeq.Length);
            for (int i = 0; i < preeq.Length; i++) scene.setValue("Szene.LineArrays[0].PreEQ[" + i + "]", preeq[i]);
            scene.setValue("Szene.LineArrays[0].PreEQAreas.Count", array.PreEQAreas.Count);
            for (int i = 0; i < array.PreEQAreas.Count; i++) scene.setValue("Szene.LineArrays[0].PreEQAreas[" + i + "]", array.PreEQAreas[i]);
            // A single box and connector are always written, with the box type taken from the
            // array and fixed zero attenuation and angle.
            scene.setValue("Szene.LineArrays[0].BoxCount", 1);
            scene.setValue("Szene.LineArrays[0].Box[0].BoxType.Identifier", array.GetBox().BoxType.Key);
            scene.setValue("Szene.LineArrays[0].Box[0].Attenuation", "0");
            scene.setValue("Szene.LineArrays[0].Connector[0].ActiveAngle", "0");
            LobeParameter lp = array.LobeParameter;
            scene.setValue("Szene.LineArrays[0].LobeParameter.LobeCount", lp.LobeCount);
            for (int i = 0; i < lp.LobeCount; i++)
            {
                SingleLobeParameter l = lp.Lobes[i];
                scene.setValue(Lobe(i) + "RelativeLevel", l.RelativeLevel);
                scene.setValue(Lobe(i) + "SelectedCenter", l.BeamCenter);
                // IsDegrees 1 means angle control; 0 means the beam uses FocalPoint, which is what
                // autoFocus sets.
                scene.setValue(Lobe(i) + "IsDegrees", l.IsAngleControlled ? 1 : 0);
                scene.setValue(Lobe(i) + "Degrees", l.BeamAngle);
                scene.setValue(Lobe(i) + "FocalPoint.X", l.FocalPoint.X);
                scene.setValue(Lobe(i) + "FocalPoint.Y", l.FocalPoint.Y);
                scene.setValue(Lobe(i) + "LobeSize", l.LobeSize);
                // The colour is written as a signed ARGB int and read back with Color.FromArgb in
                // loadLobes.
                scene.setValue(Lobe(i) + "FocalPointColor", l.FocalPointColor.ToArgb());
                scene.setValue(Lobe(i) + "HighPassFrequencyIndex", l.HighPassFrequencyIndex);
            }
            scene.setValue("Szene.AudienceAreas.Count", project.AudienceAreaCount);
            for (int i = 0; i < project.AudienceAreaCount; i++)
            {
                AudienceArea area = project.GetAudienceArea(i);
                string a = "Szene.AudienceArea[" + i + "].";
                scene.setValue(a + "Identifier", area.Identifier);
                scene.setValue(a + "P1.X", area.P1.X);
                scene.setValue(a + "P1.Y", area.P1.Y);
                scene.setValue(a + "P2.X", area.P2.X);
                scene.setValue(a + "P2.Y", area.P2.Y);
                scene.setValue(a + "EarHeight", area.EarHeight);
                scene.setValue(a + "EarHeightPreset", area.EarHeightPreset);
            }
            return scene;
        }

        /// <summary>The scenes of the other arrays, whose audience areas the side view shows in grey.</summary>
        public void SetVenuesOfOtherArrays(SBProperties[] venues)
        {
            // A null array becomes an empty one, so drawOnSideView can loop without a check.
            project.OtherVenues = venues ?? new SBProperties[0];
            panelMainView.SideView.Invalidate();
        }

        /// <summary>
        /// Applies display options by name: the side view's Draw* flags, "MetricUnits",
        /// "ShowThirds" and "AudienceAreaEarHeight". Other names are ignored.
        /// </summary>
        public void ApplySettings(SortedList settings)
        {
            SideView v = panelMainView.SideView;
            // Keys are matched by their string form and values go through Convert, so both bools
            // and strings such as True work.
            foreach (DictionaryEntry e in settings)
            {
                switch (e.Key.ToString())
                {
                    case "DrawLevelLines": v.DrawLevelLines = Convert.ToBoolean(e.Value); break;
                    case "DrawGrid": v.DrawGrid = Convert.ToBoolean(e.Value); break;
                    case "DrawAxis": v.DrawAxis = Convert.ToBoolean(e.Value); break;
                    case "DrawFocalPoint": v.DrawFocalPoint = Convert.ToBoolean(e.Value); break;
                    case "DrawOpeningAngle": v.DrawOpeningAngle = Convert.ToBoolean(e.Value); break;
                    case "DrawSteeringAngle": v.DrawSteeringAngle = Convert.ToBoolean(e.Value); break;
                    case "MetricUnits": SBTools.MetricUnits = Convert.ToBoolean(e.Value); break;
                    // ShowThirds changes the frequency lists, so the mapping comboboxes are
                    // rebuilt.
                    case "ShowThirds": SBTools.ShowThirds = Convert.ToBoolean(e.Value); panelMappingSettings.updateComboboxes(); break;
                    // Only later loads and defaults use the new ear height; existing areas keep
                    // theirs.
                    case "AudienceAreaEarHeight": GlobalEarHeight = Convert.ToSingle(e.Value); break;
                }
            }
            // One repaint after all entries are applied.
            v.Invalidate();
        }

        #endregion

        #region auto focus

        /// <summary>
        /// Asks how to place the acoustic centres (one for all beams, spread over the column, or as
        /// they are), then aims the beams at the points Geometry2D.AutoFocusHelper spreads over
        /// the audience areas at ear height.
        /// </summary>
        private void buttonAutoFocus_Click(object sender, EventArgs e)
        {
            LobeParameter lp = project.Array.LobeParameter;
            // With no beams or no areas there is nothing to aim, so no dialog is shown.
            if (lp.LobeCount == 0 || project.AudienceAreaCount == 0) return;
            FormAutoFocus dlg = new FormAutoFocus(lp.LobeCount > 1);
            // Items are numbered from 1, while SelectedIndex is 0-based like BeamCenter. With no
            // selection (-1), the first beam's centre is used.
            for (int i = 0; i < lp.NumberOfCenters; i++) dlg.comboBoxAcousticCenter.Items.Add((i + 1).ToString());
            dlg.comboBoxAcousticCenter.SelectedIndex = lp.Lobes[0].BeamCenter;
            if (dlg.ShowDialog(this) != DialogResult.OK) return;
            int center = dlg.comboBoxAcousticCenter.SelectedIndex;
            autoFocus(dlg.IsMaxCoherence, dlg.IsMaxPower, center < 0 ? lp.Lobes[0].BeamCenter : center);
        }

        /// <summary>
        /// maxCoherence puts every beam on the one centre; maxPower spreads the centres evenly over
        /// the column, the lowest beam lowest. Then each beam aims at its focal point.
        /// </summary>
        public void autoFocus(bool maxCoherence, bool maxPower, int center)
        {
            LineArray array = project.Array;
            LobeParameter lp = array.LobeParameter;
            int n = project.AudienceAreaCount;
            // The areas' end points, raised by their ear heights, give the lines the targets are
            // spread over.
            float[] x1 = new float[n], y1 = new float[n], x2 = new float[n], y2 = new float[n];
            for (int i = 0; i < n; i++)
            {
                AudienceArea a = project.GetAudienceArea(i);
                x1[i] = a.P1.X;
                y1[i] = a.P1.Y + a.EarHeight;
                x2[i] = a.P2.X;
                y2[i] = a.P2.Y + a.EarHeight;
            }
            Point3D arrayCenter = array.GetArrayCenterPosition();
            Point3D[] targets;
            // targets[i] is the point for beam i, with Y horizontal and Z vertical, as in the
            // array centre passed in.
            Geometry2D.AutoFocusHelper(lp.LobeCount, (float)arrayCenter.Y, (float)arrayCenter.Z, x1, y1, x2, y2, out targets);

            // All beams are changed while the array's AutoUpdateDisabled is set, and it is cleared
            // before the editor rereads the data.
            array.AutoUpdateDisabled = true;
            for (int i = 0; i < lp.LobeCount; i++)
            {
                if (maxCoherence) lp.Lobes[i].BeamCenter = center;
                else if (maxPower) lp.Lobes[i].BeamCenter = (2 * i + 1) * lp.NumberOfCenters / (2 * lp.LobeCount);
                lp.Lobes[i].IsAngleControlled = false;
                // The beam switches to focal-point control. The focal point is stored relative to
                // Position.Y, which drawOnSideView adds back.
                lp.Lobes[i].FocalPoint = new PointF((float)(targets[i].Y - array.Position.Y), (float)targets[i].Z);
            }
            array.AutoUpdateDisabled = false;
            panelICConfiguration.updateData();
        }

        #endregion

        #region docking

        /// <summary>Hides the level views (the host shows another page) and remembers which were shown.</summary>
        public void hideContents()
        {
            // A second call keeps the first record instead of overwriting it with an empty list.
            if (hiddenContents != null) return;
            hiddenContents = new List<Content>();
            foreach (Content c in dockingManager.Contents)
            {
                if (c.Visible)
                {
                    hiddenContents.Add(c);
                    dockingManager.HideContent(c);
                }
            }
        }

        /// <summary>Shows the level views hidden by hideContents, or all of them.</summary>
        public void showContents()
        {
            // With nothing recorded, every content is shown, as the View menu's Show Level Views
            // does.
            foreach (Content c in (hiddenContents ?? dockingManager.Contents)) dockingManager.ShowContent(c);
            hiddenContents = null;
        }

        /// <summary>Saves the level views as the user left them, also while hidden for another page.</summary>
        public void saveLayoutToRegistry(RegistryKey key)
        {
            // The layout is saved with the views shown. hideContents then records the same views
            // again, since showContents made exactly those visible.
            bool hidden = hiddenContents != null;
            if (hidden) showContents();
            key.SetValue("BeamWare1Docking", Convert.ToBase64String(dockingManager.SaveConfigToArray()));
            if (hidden) hideContents();
        }

        public void loadLayoutFromRegistry(RegistryKey key)
        {
            // A missing or empty value skips loading; bad Base64 or a rejected config is swallowed
            // and the current layout stays.
            string docking = key.GetValue("BeamWare1Docking", "").ToString();
            if (docking.Length > 0)
            {
                try
                {
                    dockingManager.LoadConfigFromArray(Convert.FromBase64String(docking));
                }
                catch { }
            }
        }

        #endregion

        private void hiddenShowPreEQlevelToolStripMenuItem_Click(object sender, EventArgs e)
        {
            float[] preeq = project.Array.PreEQ;
            // Each band is listed with its filter frequency, padded to width 8 with one decimal,
            // for example "  1000.0 Hz: -3.0 dB".
            string text = "No Pre-EQ.";
            if (preeq != null)
            {
                text = "";
                for (int i = 0; i < preeq.Length; i++)
                    text += string.Format("{0,8:F1} Hz: {1:F1} dB", BwBase.Acoustics.Acoustics.FilterFrequency[i], preeq[i]) + Environment.NewLine;
            }
            MessageBox.Show(this, text, MESSAGEBOXTITLE);
        }
    }
}
