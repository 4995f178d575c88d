/*
 * Keeps application-wide preferences in memory, starting from constructor defaults; load()
 * overlays values from the current user's registry and save() writes them back. Level-view and
 * mapping limits go through setters that raise ScalingChanged so views can redraw. Some settings
 * live in static members of SBTools and LineArrayApplication, so load() and save() move those as
 * well. Directory properties fall back to Application.StartupPath whenever the stored folder does
 * not exist. FixingObject pairs a fixing type with a 3D position and a mechanical angle folded
 * into -90..90 degrees.
 */
using System;
using System.Windows.Forms;
using System.IO;
using BwBase.BeamWare1;


namespace BeamWare1 {

	/// <summary>
	/// Holds the user preferences that load() and save() keep under Software\ObveVan\RH BeamWare II
	/// in the current user's registry. The projects folder is also mirrored under RH BeamWare.
	/// </summary>
	public class SettingsApplication {
        /// <summary>
        /// Static, and neither load() nor save() reads or writes it.
        /// </summary>
        public static bool ResetLayout = false;
        /// <summary>
        /// Set by load() from the Debug value of the parent key, not from the application subkey;
        /// save() never writes it.
        /// </summary>
        public static bool WriteDebugLogFile = false;
        private bool levelViewScaleAutomatically;
		private bool levelViewScaleFixedRange;
		private float levelViewFixedRangeRoundUp;
		private float levelViewFixedRangeRange;
		private float levelViewLowerLimit;
		private float levelViewUpperLimit;
		private float mappingLowerLimit;
		private float mappingUpperLimit;
        /// <summary>
        /// Raised by RaiseScalingChangedEvent with "LevelViewScalingChanged" or
        /// "MappingScalingChanged" as the property name and a null sender.
        /// </summary>
        public SBPropertyChangedEventHandler ScalingChanged;
		private string projectsDirectory = "";
		private string presetsDirectory = "";
		private string appPath = "";
		private string language = "English";
        public double lastX_groundstacked = 1.5;
        public double lastY_groundstacked = 1.0;
        /// <summary>
        /// Most recently opened first; load() reads at most 10 entries and save() writes exactly 10
        /// slots.
        /// </summary>
        private System.Collections.Generic.List<string> lastOpenedProjects = null;
		private int countLastOpenedProjects = 4;
		public bool DrawLevelLines = true;
		public bool DrawGrid = true;
		public bool DrawAxis = true;
        public bool DrawSteeringAngle = true;
        public bool DrawOpeningAngle = true;
        public bool DrawFocalPoint = true;
        public bool mappingToRTF = true;
        private double optimizeBeamNumberCenterHeight = 2.3;

        /// <summary>
        /// Uses the Projects and Presets subfolders of the startup folder when they exist,
        /// otherwise the startup folder itself. The fixed-range fields stay 0 here; load() supplies
        /// 5 and 20 when the registry has no values.
        /// </summary>
        public SettingsApplication() {
            lastOpenedProjects = new System.Collections.Generic.List<string>();

			if (Directory.Exists(Application.StartupPath + Path.DirectorySeparatorChar + "Projects")) {
				projectsDirectory = Application.StartupPath + Path.DirectorySeparatorChar + "Projects";
			}
			else {
				projectsDirectory = Application.StartupPath;
			}
			if (Directory.Exists(Application.StartupPath + Path.DirectorySeparatorChar + "Presets")) {
				presetsDirectory = Application.StartupPath + Path.DirectorySeparatorChar + "Presets";
			}
			else {
				presetsDirectory = Application.StartupPath;
			}
			
            // Assigned to the field directly, so construction raises no ScalingChanged event.
            levelViewScaleAutomatically = true; 
			
			levelViewLowerLimit = 100.0f;
			levelViewUpperLimit = 140.0f;
            mappingLowerLimit = 80.0f;
            mappingUpperLimit = 140.0f;

			language = "English";
		}

		/// <summary>
		/// Any exception, such as a missing parent key, is caught and printed to the console.
		/// Settings read before the failure keep their new values; the rest keep their current
		/// ones.
		/// </summary>
		public void load() {
			try {
				Microsoft.Win32.RegistryKey companyKey = Microsoft.Win32.Registry.CurrentUser;
				companyKey = companyKey.OpenSubKey("Software");
				// Opened writable so that CreateSubKey below can add the application subkey on
				// first run.
				companyKey = companyKey.OpenSubKey("ObveVan", true);

                // The (int) cast expects a DWORD value; a string stored here throws and ends
                // load() before anything else is read.
                WriteDebugLogFile = ((int)companyKey.GetValue("Debug", 0) == 1);

                // AppPath comes from the sibling subkey, and its setter ignores folders that do
                // not exist.
                Microsoft.Win32.RegistryKey beamWareKey = companyKey.OpenSubKey("RH BeamWare");
				if (beamWareKey != null) {
					AppPath = beamWareKey.GetValue("AppPath", AppPath).ToString();
				}
				
				Microsoft.Win32.RegistryKey hkcu = companyKey.OpenSubKey("RH BeamWare II");
				if (hkcu == null) {
					hkcu = companyKey.CreateSubKey("RH BeamWare II");
				}

				// This goes through the setter, so a valid folder is also written to the sibling
				// subkey; load() writes to the registry as well as reading it.
				ProjectsDirectory = hkcu.GetValue("ProjectsDirectory", projectsDirectory).ToString();
				PresetsDirectory = hkcu.GetValue("PresetsDirectory", presetsDirectory).ToString();
				// Limits are stored as strings from the current culture's ToString and parsed back
				// with float.Parse. The fallback is the current field value, so a missing entry
				// leaves the field unchanged.
				LevelViewLowerLimit = float.Parse(hkcu.GetValue("LevelViewLowerLimit", levelViewLowerLimit.ToString()).ToString());
				LevelViewUpperLimit = float.Parse(hkcu.GetValue("LevelViewUpperLimit", levelViewUpperLimit.ToString()).ToString());
				LevelViewScaleAutomatically = (hkcu.GetValue("LevelViewScaleAutomatically", "1").ToString() == "1");
				LevelViewScaleFixedRange = (hkcu.GetValue("LevelViewScaleFixedRange", "0").ToString() == "1");
                // These two fall back to fixed numbers, and save() passes them as floats rather
                // than preformatted strings. ToString reads either form.
                LevelViewScaleFixedRangeRoundUp = float.Parse(hkcu.GetValue("LevelViewScaleFixedRangeRoundUp", 5.0).ToString());
                LevelViewScaleFixedRangeRange = float.Parse(hkcu.GetValue("LevelViewScaleFixedRangeRange", 20.0).ToString());
                
                MappingLowerLimit = float.Parse(hkcu.GetValue("MappingLowerLimit", mappingLowerLimit.ToString()).ToString());
                MappingUpperLimit = float.Parse(hkcu.GetValue("MappingUpperLimit", mappingUpperLimit.ToString()).ToString());
                // Any value other than "imperial", including a missing one, selects metric units.
                SBTools.MetricUnits = (hkcu.GetValue("Units", "metric").ToString() != "imperial");
                lastX_groundstacked = double.Parse(hkcu.GetValue("Last-X-groundstacked", 1.5).ToString());
                lastY_groundstacked = double.Parse(hkcu.GetValue("Last-Y-groundstacked", 1.0).ToString());

                LineArrayApplication.GlobalEarHeight = float.Parse(hkcu.GetValue("DefaultEarHeight", 1.7f).ToString());
                LineArrayApplication.EarHeightStanding = float.Parse(hkcu.GetValue("EarHeightStanding", 1.7f).ToString());
                LineArrayApplication.EarHeightSitting = float.Parse(hkcu.GetValue("EarHeightSitting", 1.2f).ToString());

                SBTools.SelectedFrequencyIndex = int.Parse(hkcu.GetValue("MappingFrequencyIndex", 10).ToString());
				SBTools.SelectedMappingAveragingIndex = int.Parse(hkcu.GetValue("MappingAveragingIndex", 2).ToString());
				SBTools.AWeighted = (hkcu.GetValue("MappingAWeighted", 0).ToString() == "1");
				SBTools.MaxSPLType = int.Parse(hkcu.GetValue("MappingSPLType", 1).ToString());
                SBTools.ShowThirds = (hkcu.GetValue("ShowThirdOctave", "0").ToString() == "1");
				DrawLevelLines = (int.Parse(hkcu.GetValue("DrawLevelLines", "1").ToString()) == 1);
				DrawGrid = (int.Parse(hkcu.GetValue("DrawGrid", "1").ToString()) == 1);
				DrawAxis = (int.Parse(hkcu.GetValue("DrawAxis", "1").ToString()) == 1);
                DrawFocalPoint = (int.Parse(hkcu.GetValue("DrawFocalPoint", "1").ToString()) == 1);
                DrawOpeningAngle = (int.Parse(hkcu.GetValue("DrawOpeningAngle", "1").ToString()) == 1);
                DrawSteeringAngle = (int.Parse(hkcu.GetValue("DrawSteeringAngle", "1").ToString()) == 1);
                mappingToRTF = (int.Parse(hkcu.GetValue("MappingToRTF", "1").ToString()) == 1);
                optimizeBeamNumberCenterHeight = double.Parse(hkcu.GetValue("OptimizeBeamNumberCenterHeight", 2.3).ToString());

				// Entries are read from slot 0 onward, and the first empty slot ends the list, so
				// a gap hides every later entry.
				lastOpenedProjects.Clear();
				for (int i=0; i<10; i++) {
					string s = hkcu.GetValue("lastOpenedProject_" + i, "").ToString();
					if (s.Length == 0) break;
					lastOpenedProjects.Add(s);
				}
			}
			catch (Exception exc) {
                Console.WriteLine(exc.Message);
			}
		}

        /// <summary>
        /// Creates the key path if needed and writes each setting. On failure a message box shows
        /// the error, and values after the failing call stay unwritten.
        /// </summary>
        public void save()
        {
            try
            {
                Microsoft.Win32.RegistryKey hkcu = Microsoft.Win32.Registry.CurrentUser;
                hkcu = hkcu.OpenSubKey("Software", true);
                hkcu = hkcu.CreateSubKey("ObveVan");
                hkcu = hkcu.CreateSubKey("RH BeamWare II");
                hkcu.SetValue("ProjectsDirectory", projectsDirectory);
                hkcu.SetValue("PresetsDirectory", presetsDirectory);
                hkcu.SetValue("LevelViewLowerLimit", LevelViewLowerLimit.ToString());
                hkcu.SetValue("LevelViewUpperLimit", LevelViewUpperLimit.ToString());
                hkcu.SetValue("LevelViewScaleAutomatically", LevelViewScaleAutomatically ? "1" : "0");
                hkcu.SetValue("LevelViewScaleFixedRange", LevelViewScaleFixedRange ? "1" : "0");
                hkcu.SetValue("LevelViewScaleFixedRangeRoundUp", LevelViewScaleFixedRangeRoundUp);
                hkcu.SetValue("LevelViewScaleFixedRangeRange", LevelViewScaleFixedRangeRange);
                hkcu.SetValue("MappingLowerLimit", MappingLowerLimit.ToString());
                hkcu.SetValue("MappingUpperLimit", MappingUpperLimit.ToString());
                hkcu.SetValue("Units", (SBTools.MetricUnits ? "metric" : "imperial"));
                hkcu.SetValue("Last-X-groundstacked", lastX_groundstacked);
                hkcu.SetValue("Last-Y-groundstacked", lastY_groundstacked);
                hkcu.SetValue("OptimizeBeamNumberCenterHeight", OptimizeBeamNumberCenterHeight);


                // Ints passed to SetValue become DWORDs; load() still reads them through ToString
                // and int.Parse.
                hkcu.SetValue("MappingFrequencyIndex", SBTools.SelectedFrequencyIndex);
                hkcu.SetValue("MappingAveragingIndex", SBTools.SelectedMappingAveragingIndex);
                hkcu.SetValue("MappingAWeighted", (SBTools.AWeighted ? "1" : "0"));
                hkcu.SetValue("MappingSPLType", SBTools.MaxSPLType);
                hkcu.SetValue("MappingToRTF", (mappingToRTF ? "1" : "0"));
                hkcu.SetValue("ShowThirdOctave", (SBTools.ShowThirds ? "1" : "0"));

                hkcu.SetValue("DrawOpeningAngle", (DrawOpeningAngle ? "1" : "0"));
                hkcu.SetValue("DrawSteeringAngle", (DrawSteeringAngle ? "1" : "0"));
                hkcu.SetValue("DrawFocalPoint", (DrawFocalPoint ? "1" : "0"));
                hkcu.SetValue("DrawLevelLines", (DrawLevelLines ? "1" : "0"));
                hkcu.SetValue("DrawGrid", (DrawGrid ? "1" : "0"));
                hkcu.SetValue("DrawAxis", (DrawAxis ? "1" : "0"));

                hkcu.SetValue("DefaultEarHeight", LineArrayApplication.GlobalEarHeight);
                hkcu.SetValue("EarHeightSitting", LineArrayApplication.EarHeightSitting);
                hkcu.SetValue("EarHeightStanding", LineArrayApplication.EarHeightStanding);


                // All 10 slots are written, with those beyond the list blanked, so a longer
                // earlier list leaves no stale entries for load() to pick up.
                for (int i=0; i<10; i++)
                    if (i < lastOpenedProjects.Count && lastOpenedProjects[i] != null && lastOpenedProjects[i].Length > 0)
                        hkcu.SetValue("lastOpenedProject_" + i, lastOpenedProjects[i]);
                    else
                        hkcu.SetValue("lastOpenedProject_" + i, "");
            }
            catch (Exception exc) {
                MessageBox.Show("Error in saving application settings: " + exc.Message, LineArrayApplication.MESSAGEBOXTITLE); 
            }
        }
		
        /// <summary>
        /// Moves filename to the front after removing an exact match and then any case-insensitive
        /// duplicate. For example, ["a.bw", "B.bw"] plus "b.bw" gives ["b.bw", "a.bw"]. The list is
        /// not trimmed here; save() keeps only the first 10. An exception ends the method silently
        /// before the insert.
        /// </summary>
        public void AddToLastOpenedProjects(string filename) {
            try {
                lastOpenedProjects.Remove(filename);
                for (int i = lastOpenedProjects.Count - 1; i >= 0; i--)
                {
                    if (lastOpenedProjects[i].ToLower().Equals(filename.ToLower()))
                        lastOpenedProjects.RemoveAt(i);
                }
                lastOpenedProjects.Insert(0, filename);
            }
            catch
            {
            }
        }

        public void RaiseScalingChangedEvent(string property, object sender) {
            // Events are dropped while LineArrayApplication.SuspendEvents is nonzero.
            if ((LineArrayApplication.SuspendEvents != 0)) return;
            if ((ScalingChanged != null)) {
                ScalingChanged(property, sender);
            }
        }

		/// <summary>
		/// The getter rechecks existence on every read, so a folder deleted after load() yields the
		/// startup folder. The setter silently ignores paths that do not exist.
		/// </summary>
		public string PresetsDirectory {
			get {
				if (!Directory.Exists(presetsDirectory)) {
					return Application.StartupPath;
				}
				else {
				  return presetsDirectory;
				}
			}
			set {
				if (Directory.Exists(value)) {
					presetsDirectory = value;
				}
			}
		}

		public string ProjectsDirectory {
			// Reads ProjectsDirectory from the sibling subkey and uses the field only when that
			// entry is missing. If the key path is absent, the lookup throws and the initial
			// literal stays; the existence check then falls back to the startup folder.
			get {
                string directory = "John Example";
                try
                {
                    Microsoft.Win32.RegistryKey hkcu = Microsoft.Win32.Registry.CurrentUser;
                    hkcu = hkcu.OpenSubKey("Software");
                    hkcu = hkcu.OpenSubKey("ObveVan");
                    hkcu = hkcu.OpenSubKey("RH BeamWare");
                    directory = hkcu.GetValue("ProjectsDirectory", projectsDirectory).ToString();
                }
                catch { }
				if (!Directory.Exists(directory)) {
					return Application.StartupPath;
				}
				else {
                    return directory;
				}
			}
			set {
				// A nonexistent path is ignored entirely. A valid one is also written to the
				// sibling subkey that the getter reads, together with the startup folder as
				// AppPath.
				if (Directory.Exists(value)) {
                    /* Copy project directory to old application, to sync some settings */
                    try
                    {
                        Microsoft.Win32.RegistryKey hkcu = Microsoft.Win32.Registry.CurrentUser;
                        hkcu = hkcu.OpenSubKey("Software", true);
                        hkcu = hkcu.CreateSubKey("ObveVan");
                        hkcu = hkcu.CreateSubKey("RH BeamWare");
                        hkcu.SetValue("AppPath", Application.StartupPath);
                        hkcu.SetValue("ProjectsDirectory", value);
                        hkcu.Close();
                    }
                    catch { }
					projectsDirectory = value;
				}
			}
		}

		public string AppPath {
			get {
				// Null, empty or missing folders all fall back to the startup folder.
				if (appPath == null || appPath.Length == 0 || !Directory.Exists(appPath)) {
					return Application.StartupPath;
				}
				else {
				  return appPath;
				}
			}
			set {
				if (Directory.Exists(value)) {
					appPath = value;
				}
			}
		}
		public float LevelViewLowerLimit {
			get {
				return levelViewLowerLimit;
			}
			set {
				// Raises ScalingChanged only when the value really changes; assigning the same
				// number is silent.
				if (levelViewLowerLimit != value) {
					levelViewLowerLimit = value;
                    RaiseScalingChangedEvent("LevelViewScalingChanged", null);
				}
			}
		}

		public float LevelViewUpperLimit {
			get {
				return levelViewUpperLimit;
			}
			set {
				if (levelViewUpperLimit != value) {
					levelViewUpperLimit = value;
                    RaiseScalingChangedEvent("LevelViewScalingChanged", null);
				}
			}
		}

		/// <summary>
		/// Orders the limits and enforces a nonzero span: (120, 100) becomes 100..120, and (110,
		/// 110) becomes 110..115. Each limit is set through its property, so up to two events fire.
		/// </summary>
		public void setScalingLevelView(float lower, float upper) {
			if (lower > upper) {
				LevelViewLowerLimit = upper;
				LevelViewUpperLimit = lower;
			}
			else if (lower == upper) {
				LevelViewLowerLimit = lower;
				LevelViewUpperLimit = lower + 5.0f;
			}
			else {
				LevelViewLowerLimit = lower;
				LevelViewUpperLimit = upper;
			}
		}


		public bool LevelViewScaleAutomatically {
			get {
				return levelViewScaleAutomatically;
			}
			set {
				if (levelViewScaleAutomatically != value) {
					levelViewScaleAutomatically = value;
                    RaiseScalingChangedEvent("LevelViewScalingChanged", null);
				}
			}
		}

		public bool LevelViewScaleFixedRange {
			get {
				return levelViewScaleFixedRange;
			}
			set {
				if (levelViewScaleFixedRange != value) {
					levelViewScaleFixedRange = value;
                    RaiseScalingChangedEvent("LevelViewScalingChanged", null);
				}
			}
		}

		public float LevelViewScaleFixedRangeRoundUp {
			get {
				return levelViewFixedRangeRoundUp;
			}
			set {
				if (levelViewFixedRangeRoundUp != value) {
					levelViewFixedRangeRoundUp = value;
                    RaiseScalingChangedEvent("LevelViewScalingChanged", null);
				}
			}
		}

		public float LevelViewScaleFixedRangeRange {
			get {
				return levelViewFixedRangeRange;
			}
			set {
				if (levelViewFixedRangeRange != value) {
					levelViewFixedRangeRange = value;
                    RaiseScalingChangedEvent("LevelViewScalingChanged", null);
				}
			}
		}




        public float MappingLowerLimit
        {
            get
            {
                return mappingLowerLimit;
            }
            set
            {
                if (mappingLowerLimit != value)
                {
                    mappingLowerLimit = value;
                    RaiseScalingChangedEvent("MappingScalingChanged", null);
                }
            }
        }

        public float MappingUpperLimit
        {
            get
            {
                return mappingUpperLimit;
            }
            set
            {
                if (mappingUpperLimit != value)
                {
                    mappingUpperLimit = value;
                    RaiseScalingChangedEvent("MappingScalingChanged", null);
                }
            }
        }


		public double OptimizeBeamNumberCenterHeight {
			get {
				return optimizeBeamNumberCenterHeight;
			}
			set { optimizeBeamNumberCenterHeight = value; }
		}

        /// <summary>
        /// Orders the limits the same way as setScalingLevelView, but sets the fields directly and
        /// raises exactly one MappingScalingChanged, even when nothing changed.
        /// </summary>
        public void setScalingMapping(float lower, float upper) {
            if (lower > upper) {
                mappingLowerLimit = upper;
                mappingUpperLimit = lower;
            } else if (lower == upper) {
                mappingLowerLimit = lower;
                mappingUpperLimit = lower + 5.0f;
            } else {
                mappingLowerLimit = lower;
                mappingUpperLimit = upper;
            }
            RaiseScalingChangedEvent("MappingScalingChanged", null);
        }
        


	}


	public class FixingObject {
        private FixingObjectType fixingObjectType; 
        private Point3D position = new Point3D(0, 0, 0);
        private double mechanicalAngle = 0.0;


        public FixingObject(FixingObjectType theFixingObjectType)
        {
            this.fixingObjectType = theFixingObjectType;
        }

        /// <summary>
        /// A null type yields "unnamed" for both Key and Label.
        /// </summary>
        public string Key {
            get {
                return (this.fixingObjectType == null ? "unnamed" : this.fixingObjectType.Key);
            }
        }

        public string Label {
            get {
                return (this.fixingObjectType == null ? "unnamed" : this.fixingObjectType.Label);
            }
        }

        public Point3D Position {
            get { return this.position; } 
            set {
                if ((object)this.position != (object)value) {
                    this.position = value;
                }
            }
        }
        
		public FixingObjectType FixingObjectType
		{
		  get { return this.fixingObjectType;}
		  set { this.fixingObjectType = value; }
		}

        public double Angle
        {
            get {return this.mechanicalAngle;}
            // Folds the angle into -90..90 in steps of 180: 135 becomes -45 and -100 becomes 80,
            // while exactly 90 or -90 is kept as is.
            set {
                this.mechanicalAngle = value;
                while (this.mechanicalAngle > 90)
                    this.mechanicalAngle -= 180;
                while (this.mechanicalAngle < -90)
                    this.mechanicalAngle += 180;
            }
        }

	}
    
}
