/// <summary>
/// Carries a frame key and an array ID for a copy-setup event.
/// </summary>
public class CopySetupEventArgs
{
	public string FrameKey;
	public uint ArrayID;

	public CopySetupEventArgs(string framekey, uint arrayid)
	{
		FrameKey = framekey;
		ArrayID = arrayid;
	}
}
