namespace BeamWare1
{
    public delegate void UnitChangedEventHandler();

    public delegate void SelectedFrequenzChangedEventHandler();

    public delegate void AudioPropertiesChangedEventHandler(object sender);

    public delegate void LobeParameterChangedEventHandler();

    /// <summary>
    /// What a PressureCalculator computes: the mapping bitmap, or the levels along the audience areas.
    /// </summary>
    public enum PressureCalculatorMode { PressureBitmap, AudienceAreaPegel, AllAudienceAreaPegel }

    /// <summary>
    /// The ear height of an audience area: 0 sitting, 1 standing, 2 custom (AudienceArea.EarHeightPreset).
    /// </summary>
    public enum EarHeightPresetEnum { Sitting, Standing, Custom }
}
