/*
 * Hosts an AudienceAreaLevelView as a dockable pane. The pane listens to the audience area's
 * property changes and to the global frequency-changed event, then sets its first title. A change
 * of identifier refreshes the title. When the area becomes selected, the pane comes to the front,
 * unless it is auto-hidden or its tabbed container is showing a ContentLocationLevelView.
 */
using System;
using System.Windows.Forms;
using Crownwood.Magic.Docking;

namespace BeamWare1
{
	public class ContentAudienceAreaPegel : Crownwood.Magic.Docking.Content
	{
		private AudienceAreaLevelView myAudienceAreaLevelView;
		private Crownwood.Magic.Docking.DockingManager myDockingManager;

		public ContentAudienceAreaPegel(Crownwood.Magic.Docking.DockingManager manager, AudienceAreaLevelView anAudienceAreaLevelView) : base(manager, anAudienceAreaLevelView)
		{
			this.myAudienceAreaLevelView = anAudienceAreaLevelView;
			this.Control = this.myAudienceAreaLevelView;
			
			myAudienceAreaLevelView.MyAudienceArea.SBPropertyChangedEvent+=new SBPropertyChangedEventHandler(OnSBPropertyChanged);
			SBTools.FrequencyChangedEvent += new SelectedFrequenzChangedEventHandler(updateTitle);

			this.myDockingManager = manager;
			updateTitle();
		}
		
		/// <summary>
		/// Any exception raised while reacting is ignored, including a failed cast of the parent
		/// container to WindowContentTabbed.
		/// </summary>
		private void OnSBPropertyChanged(string property, object sender)
		{
			try
			{
				if (property == "AudienceArea.Identifier") 
				{
					updateTitle();
				} 
				else if(property=="AudienceArea.Selected") 
				{
					if (myAudienceAreaLevelView.MyAudienceArea.IsSelected) 
					{
						if (!_autoHidden) 
						{
							if (_parentWindowContent!=null) 
							{
								WindowContentTabbed containerWContent = ((WindowContentTabbed)_parentWindowContent);
								Type type = containerWContent.CurrentContent.GetType();

								if (type!=typeof(ContentLocationLevelView))
								{
									BringToFront();
								}
							}
						}
					}
				}
			}
			catch{}
		}

	
		/// <summary>
		/// The short title is the identifier alone; the full title adds the current level mode
		/// string after a dash.
		/// </summary>
		public void updateTitle()
		{
			this.Title = this.myAudienceAreaLevelView.MyAudienceArea.Identifier;
			this.FullTitle = this.myAudienceAreaLevelView.MyAudienceArea.Identifier + 
				" - " + SBTools.LevelModeStr;
		}
	}
}
