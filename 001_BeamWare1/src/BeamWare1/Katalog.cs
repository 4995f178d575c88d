/*
 * Builds a catalogue of frame types and box types once per process, in a static constructor, from
 * the data DCCReader provides, and hands them out by index or key. For each DCC index i it makes
 * one acoustic source type, one frame type and one box type. Frames and boxes are stored in two
 * lists in the same order, so index i in one list pairs with index i in the other. Index lookups
 * return null on a bad index, except CreateBox, which lets the exception through. It also holds
 * the lazily built colour spectrum used by the mapping legend.
 */
namespace BeamWare1
{
	using System;
	using System.Collections.Generic;
	using System.Drawing;
	using BwBase;
	using BwBase.BeamWare1;

	/// <summary>
	/// Katalog läd die Boxen und Frames
	/// </summary>
	public class Katalog
	{

		#region static-Objects

		// Container
		protected static List<BoxType> boxTypes = new List<BoxType>();
		/// <summary>
		/// fixingObjectTypes and boxTypes are filled in the same index order, and
		/// GetBoxTypeForFixingObjectType depends on that pairing.
		/// </summary>
		protected static List<FixingObjectType> fixingObjectTypes = new List<FixingObjectType>();

		// Hashtables
		private static Dictionary<string, BoxType> dictBoxTypes = new Dictionary<string, BoxType>();
		/// <summary>
		/// Keyed by each frame's Key; Add throws on a repeated key, which inside the static
		/// constructor makes the whole type fail to initialise.
		/// </summary>
		private static Dictionary<string, FixingObjectType> dictFixingObjectTypes = new Dictionary<string, FixingObjectType>();
	
		// BitmapMapping Spektren
		protected static ColorSpectrum mappingSpectrum;

		#endregion
                
		#region Konstruktoren

		static Katalog()
		{
			// Einlesen der DCC-Objekte
			DCCReader DCC = new DCCReader();

			// Erzeuge Hashmap
			// Assoziiere "label" <--> Nr.
			Dictionary<string, int> labeltoID = new Dictionary<string,int>();

			// Erzeuge die Lautsprecher-Typen
			int numberOfDCCs = DCCReader.DCCCount;
			// One acoustic source type per DCC index, each with its own max SPL, level and phase
			// tables.
			AcousticSourceType[] AcousticTypes = new AcousticSourceType[numberOfDCCs];

			for(int i = 0; i < numberOfDCCs; i++)
			{
				// Assoziiere "label" <--> Nr.
				string label = "rhboxballoon" + i;
				// labeltoID maps label i back to i, so the lookup further down yields
				// AcousticTypes[i] for box i.
				labeltoID.Add(label, i);

				float[,] maxSPL = DCC.getMaxSPL(i);
				float[,] levels = DCC.getLevels(i);
				float[,] phases = DCC.getPhases(i);

				AcousticTypes[i] = new AcousticSourceType(label, maxSPL, levels, phases);
			}

			// zuerst die Frames anlegen
			int frames = DCCReader.DCCCount;
			for(int i = 0; i < frames; i++)
			{
				// Frames are created first because each box's LobeParameter needs the frame type
				// at the same index.
				FixingObjectType fixing = new FixingObjectType("frame"+DCCReader.DCCLabels[i]);
				fixing.Label = DCCReader.DCCDisplayLabels[i];

				fixingObjectTypes.Add(fixing);
				dictFixingObjectTypes.Add(fixing.Key, fixing);
			}

			// Frames sind vorbereitet, also können die Boxen erzeugt werden
			int count = DCCReader.DCCCount;
			for(int i = 0; i < count; i++)
			{
				// Da der Frame bereits angelegt ist, kann der LobeParameter direkt
				// gesetzt werden
				LobeParameter para = new LobeParameter(null);
				para.FixingObjectType = fixingObjectTypes[i];

				BoxType box = new BoxType("box" + DCCReader.DCCLabels[i]);

				// Die Points sind die Shape
				PointF[] points = new PointF[DCC.getPoints(i)];
				for(int p = 0; p < points.Length; p++)
				{
					points[p] = DCC.getPoint(i, p);
				}
				box.Shape.AddPolygon(points);

				// Die Lautsprecher sind die AcousticSources
				Point3D posS = null;
				string labelS = "rhboxballoon"+i;
				// The number of sources placed comes from the LobeParameter tied to the frame, and
				// every source of one box gets the same acoustic type.
				for(int j = 0; j < para.NumberOfSources; j++)
				{
                    PointF posF = DCC.getSource(i, j);
					// The 2D source position becomes a 3D point with the first coordinate fixed at
					// 0, so the DCC X and Y become the second and third coordinates.
					posS = new Point3D(0, posF.X, posF.Y);
					box.AddAcousticSource(AcousticTypes[ labeltoID[labelS] ], posS);
				}

				boxTypes.Add(box);
				dictBoxTypes.Add(box.Key, box);
			}
		}

		#endregion
		
		#region public static Methods

		public static BoxType GetBoxTypeAt(int index)
		{
			// An index outside the list makes the indexer throw, and the catch turns that into
			// null.
			try {
			return boxTypes[index];
			}
			catch {
				return null;
			}
		}

        /// <summary>
		/// Liefert das Mapping-Spektrum zurück.
		/// </summary>
		public static ColorSpectrum MappingSpectrum
		{
			get
			{
			// Built on first access and then reused: seven colour stops at 0, 1/6, 2/6 up to 1,
			// running from dark blue through blue, cyan, pale green, yellow and red to a dark red.
			if (mappingSpectrum == null)
			{
				mappingSpectrum = new ColorSpectrum();
				mappingSpectrum.addColor(Color.FromArgb(0, 0, 128), 0);
				mappingSpectrum.addColor(Color.FromArgb(0, 0, 255), 1.0f / 6.0f);
				mappingSpectrum.addColor(Color.FromArgb(0, 255, 255), 2.0f / 6.0f);
				mappingSpectrum.addColor(Color.FromArgb(128, 255, 128), 3.0f / 6.0f);
				mappingSpectrum.addColor(Color.FromArgb(255, 255, 0), 4.0f / 6.0f);
				mappingSpectrum.addColor(Color.FromArgb(255, 0, 0), 5.0f / 6.0f);
				mappingSpectrum.addColor(Color.FromArgb(128, 0, 56), 6.0f / 6.0f);
			}

			return mappingSpectrum;
			}
		}

		public static BoxType GetBoxTypeForFixingObjectType(FixingObjectType fixing)
		{
			// Compares by reference and returns the box at the frame's index, or null when the
			// frame is not in the catalogue.
			for(int i = 0; i < fixingObjectTypes.Count; i++)
				if (fixingObjectTypes[i] == fixing)
				{
					return boxTypes[i];
				}

			return null;
		}

		public static int GetIndexOf(FixingObjectType fixing)
		{
			// Returns -1 when the frame type is not in the list.
			return fixingObjectTypes.IndexOf(fixing);
		}


		public static Box CreateBox(int typeIndex)
		{
			// No range check here: a bad index throws instead of returning null.
			BoxType myBoxType = boxTypes[typeIndex];
			return new Box(myBoxType);
		}
		#endregion

		#region FixingObjects

		/// <summary>
		/// Diese Methode erzeugt ein Fixingobject.
		/// </summary>
		/// <param name="index">Index des zu erzeugenden FixingObject.</param>
		/// <returns>FixingObject</returns>
		public static FixingObject CreateFixingObject(int index)
		{
			try
			{
			FixingObject normal = null;

			FixingObjectType type = GetFixingObjectTypeAt(index);
			// The type is null for a bad index, and null is then returned.
			if (type != null)
			{
				normal = new FixingObject(type);
			}
			return normal;
			}
			catch
			{
				return null;
			}
		}


		public static int FixingObjectTypeCount
		{
			get { return fixingObjectTypes.Count; }
		}

		public static FixingObjectType GetFixingObjectTypeAt(int index)
		{
			try
			{
			return fixingObjectTypes[index];
			}
			catch
			{
				return null;
			}
		}

		public static FixingObjectType GetFixingObjectType(string key)
		{
			// An unknown key gives null instead of the KeyNotFoundException the indexer would
			// throw.
			if (dictFixingObjectTypes.ContainsKey(key))
			{
				return dictFixingObjectTypes[key];
			}
			else
				return null;
		}

		#endregion

    }
}
