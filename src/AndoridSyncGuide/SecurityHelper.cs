/*
 * Holds one public static byte array, desKey, shared process-wide.
 */
namespace AndoridSyncGuide
{
    public class SecurityHelper
    {
        public static byte[] desKey;
    }
}
