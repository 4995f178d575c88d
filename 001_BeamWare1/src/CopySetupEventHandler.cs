/// <summary>
/// Asks the host to copy the beam setup of another array of the same frame into the edited one.
/// </summary>
public delegate void CopySetupEventHandler(object sender, CopySetupEventArgs e);
