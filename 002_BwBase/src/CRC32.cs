namespace BwBase
{
    /// <summary>
    /// CRC-32 (polynomial 0xEDB88320) as a HashAlgorithm; the hash holds the value big-endian
    /// (most significant byte first), as RHColumnData reads it.
    /// </summary>
    public class CRC32 : Force.Crc32.Crc32Algorithm
    {
    }
}
