/*
 * Describes a lobe by its center source index, steering angle in degrees and relative level in dB.
 */
namespace BwBase.BeamWare2.Communication
{
    public interface IRHColumnDataLobe
    {
        int BeamCenter{ get; }
        float Degrees{ get; }
        float RelativeLevel{ get; }
    }
}
