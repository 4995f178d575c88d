using System;
using System.Windows.Forms;
using BwBase;
using BeamWare1;
using BeamWare2.Communication;

namespace BeamWare2
{
	/// <summary>
	/// The BeamWare II program. Its settings are read by the column model as well
	/// (RHColumnData.GetCurrentColumnIdentifier), so they never are null.
	/// </summary>
	public static partial class Program
	{
		/// <summary>
		/// Where the settings are kept under HKEY_CURRENT_USER; the main window saves them there when
		/// it closes.
		/// </summary>
		public const string SettingsKey = "Software\\ObveVan\\RH BeamWare II\\Settings";

		public static SBProperties Settings = new SBProperties();

		/// <summary>
		/// Loads the settings, opens the ports they name and runs the main window.
		/// </summary>
		[STAThread]
		public static void Main()
		{
			Application.EnableVisualStyles();
			Settings.loadFromRegistry(SettingsKey);
			RHPorts.InitializePortsFromSettings(Settings);
			FormBeamWare2 form = new FormBeamWare2();
			if (!LineArrayApplication.EndApplication)
			{
				Application.Run(form);
			}
		}
	}
}
