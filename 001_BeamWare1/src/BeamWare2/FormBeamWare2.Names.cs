namespace BeamWare2
{
	/// <summary>
	/// The program's name and version, which the BeamWare1 part (DCCReader) reads as well.
	/// </summary>
	public partial class FormBeamWare2
	{
		/// <summary>
		/// PROGRAMMNAMEVERSION is built once from VERSION and PROGRAMMNAME when the type
		/// initializes. Those two fields must stay declared above it, and later assignments to them
		/// do not change it.
		/// </summary>
		public static string VERSION = "Version 2.6";
		public static string PROGRAMMNAME = "ObveVan BeamWare II";
		public static string PROGRAMMNAMEVERSION = PROGRAMMNAME + " (" + VERSION + ")";
	}
}
