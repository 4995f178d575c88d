using BwBase;

namespace BeamWare2
{
	/// <summary>
	/// The BeamWare II program. Its settings are read by the column model as well
	/// (RHColumnData.GetCurrentColumnIdentifier), so they never are null.
	/// </summary>
	public static partial class Program
	{
		public static SBProperties Settings = new SBProperties();
	}
}
