/*
 * Loads the program's images by name from the assembly's embedded resources. One ResourceManager
 * is created on first use and then shared; each property asks it for its image in the current UI
 * culture.
 */
using System.Drawing;
using System.Globalization;
using System.Resources;

namespace BeamWare2.Properties
{
	/// <summary>
	/// The program's images (Resources.resx).
	/// </summary>
	internal class Resources
	{
		private static ResourceManager resourceManager;

		internal static ResourceManager ResourceManager
		{
			get
			{
				// Created lazily on the first image request and reused afterwards.
				if (resourceManager == null)
				{
					// The base name has to match the name of the embedded resources, or every
					// lookup fails.
					resourceManager = new ResourceManager("BeamWare2.Properties.Resources", typeof(Resources).Assembly);
				}
				return resourceManager;
			}
		}

		private static Bitmap image(string name)
		{
			// When the resource manager finds no object under this name it returns null, and the
			// cast keeps it null.
			return (Bitmap)ResourceManager.GetObject(name, CultureInfo.CurrentUICulture);
		}

		internal static Bitmap standard_location { get { return image("standard_location"); } }
		internal static Bitmap new_project { get { return image("new_project"); } }
		internal static Bitmap open_project { get { return image("open_project"); } }
		internal static Bitmap save_project { get { return image("save_project"); } }
		internal static Bitmap scannetwork2 { get { return image("scannetwork2"); } }
		internal static Bitmap writenetwork4 { get { return image("writenetwork4"); } }
		internal static Bitmap newarray { get { return image("newarray"); } }
		internal static Bitmap Column_normal { get { return image("Column_normal"); } }
		internal static Bitmap Column_marked { get { return image("Column_marked"); } }
		internal static Bitmap Column_off2 { get { return image("Column_off2"); } }
		internal static Bitmap Column16_normal { get { return image("Column16_normal"); } }
		internal static Bitmap Column16_marked { get { return image("Column16_marked"); } }
		internal static Bitmap Column16_off2 { get { return image("Column16_off2"); } }
	}
}
