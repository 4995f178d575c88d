/*
 * Checks that an adapter index lies in 0 to adapterLength - 1; when the length is zero, every
 * index is rejected.
 */
namespace IconyxCommunication
{
    internal abstract class Utils
    {
        public bool CheckAdapterID(int adapterID, int adapterLength)
        {
            if ((adapterID < 0) || (adapterID > (adapterLength - 1)))
                return false;

            return true;
        }
    }
}
