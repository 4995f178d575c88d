/*
 * Hosts a LocationLevelView as dockable content titled "All Areas", with the current level mode
 * added to its full title.
 */
using Crownwood.Magic.Docking;

namespace BeamWare1 {
	public class ContentLocationLevelView : Content {
        private LocationLevelView myLocationLevelView;
		private DockingManager myDockingManager;

		public ContentLocationLevelView(DockingManager manager, LocationLevelView anLocationLevelView) : base(manager, anLocationLevelView) {
            myLocationLevelView = anLocationLevelView;
            this.Control = myLocationLevelView;

			// Refreshes the full title with the current level mode whenever the selected frequency
			// changes.
			SBTools.FrequencyChangedEvent+=new SelectedFrequenzChangedEventHandler(updateTitle);
			myDockingManager = manager;

			updateTitle();
		}

		public void updateTitle() {
			this.Title = "All Areas";
			this.FullTitle = "All Areas - " + SBTools.LevelModeStr;
		}
	}
}
