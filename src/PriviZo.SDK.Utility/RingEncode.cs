/*
 * Partial class holding source and destination file paths, plus handlers and public events for
 * encode-finished and decode-finished notifications.
 */
namespace PriviZo.SDK.Utility
{
    public partial class RingEncode
    {
        private RingEncode.EncodeFinished encodeFinishedHandler;
        private RingEncode.DecodeFinished decodeFinishedHandler;
        private string strDestFile;
        private string strSourceFile;

        public event RingEncode.DecodeFinished decodeFinish;

        public event RingEncode.EncodeFinished encodeFinish;
    }
}
