/*
 * Shared packet framing bytes and SNMP object identifiers, stored as writable static fields.
 * SysDescOID is the standard sysDescr instance.
 */
namespace IconyxCommunication
{
    internal sealed class Globals
    {
        public static byte BootLoaderStartPacket = 85;
        public static byte EndPacket = 204;
        public static byte StartPacket = 170;
        public static string SysDescOID = "1.3.6.1.2.1.1.1.0";
        public static string UniqueIDLSBOID = "1.3.6.1.4.1.2680.1.3.3.3.1.2.2";
        public static string UniqueIDMSBOID = "1.3.6.1.4.1.2680.1.3.3.3.1.2.1";
    }
}
