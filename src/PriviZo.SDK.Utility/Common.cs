using System.IO;
using System.Net.NetworkInformation;
using System.Runtime.Serialization.Formatters.Binary;

namespace PriviZo.SDK.Utility
{
    public static class Common
    {
        /// <summary>
        /// Whether a network connection is up.
        /// </summary>
        public static bool NetworkIsAvailable()
        {
            return NetworkInterface.GetIsNetworkAvailable();
        }

        /// <summary>
        /// Writes the object to the file with the binary formatter; false when it can't.
        /// </summary>
        public static bool Serialize<T>(string file, T obj)
        {
            try
            {
                using (Stream stream = new FileStream(file, FileMode.Create, FileAccess.Write, FileShare.None))
                {
                    new BinaryFormatter().Serialize(stream, obj);
                }
                return true;
            }
            catch (IOException)
            {
                return false;
            }
        }
    }
}
