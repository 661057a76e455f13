/*
 * Declares the callbacks nested in PxlToIpaHelper and RingEncode, for compression progress and for
 * encode or decode completion.
 */
namespace PriviZo.SDK.Utility
{
    public partial class PxlToIpaHelper
    {
        public delegate void CompressDelegate(int percent);
    }

    public partial class RingEncode
    {
        public delegate void EncodeFinished();

        public delegate void DecodeFinished();
    }
}
