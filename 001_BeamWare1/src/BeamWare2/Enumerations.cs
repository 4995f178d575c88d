namespace BeamWare2.Objects
{
    /// <summary>
    /// The array type as the columns store it in the low 5 bits of hardware data byte 6. 0 is no
    /// type; every other value is the DCC index of the type (RHArray.ArrayTypeBeamWare1Index) plus one,
    /// so 11..14 (the blank DCC entries) are unused.
    /// </summary>
    public enum RHArrayType
    {
        Undefined = 0,
        IC8 = 1, IC16 = 2, IC24 = 3, IC32 = 4, IC168 = 5, IC3216 = 6,
        ICLive8 = 7, ICLive16 = 8, ICLLM8 = 9, ICLiveHybrid16 = 10,
        ICSquared8 = 15, ICSquared16 = 16, ICSquared24 = 17, ICSquared32 = 18, ICSquared40 = 19, ICSquared48 = 20,
        ICLiveHybrid24 = 21, ICLive24 = 22,
        ICSquared64 = 23, ICSquared80 = 24, ICSquared96 = 25,
        IC48 = 26, IC64 = 27
    }

    /// <summary>
    /// The cabinet of one column, hardware data byte 4.
    /// </summary>
    public enum RHColumnType { Unknown = 0, IC8 = 1, IC168 = 2 }
}

namespace BeamWare2.Communication
{
    public enum ICConditionState { OK, NOT_OK, TIMEOUT }
}

namespace BeamWare2
{
    /// <summary>
    /// What a network run of FormProgressDetectColumns does.
    /// </summary>
    public enum NetworkMode { None, ScanArrays, RestoreProject, ScanColumns, WriteArrays, PrepareForCanvas }
}
