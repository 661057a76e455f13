/*
 * Saves and loads one object to a file with BinaryFormatter, turning any failure into an empty
 * result instead of an exception.
 */
using System.Runtime.Serialization.Formatters.Binary;

namespace AndoridSyncGuide.Calendar
{
    public class Utility
    {
        public static T Deserialize<T>(string file)
        {
            T tObj = default(T);

            try
            {
                System.Runtime.Serialization.IFormatter formatter = new BinaryFormatter();
                // The binder is given T's assembly, the core library's assembly and this assembly.
                formatter.Binder = new RestrictedSerializationBinder(typeof(T).Assembly, typeof(object).Assembly, System.Reflection.Assembly.GetExecutingAssembly());
                using (System.IO.Stream stream = new System.IO.FileStream(file, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read))
                {
                    tObj = (T)formatter.Deserialize(stream);
                }
            }
            catch
            {

            }
            // Stays default(T), null for classes, when the file is missing, unreadable or its data
            // fails to load.
            return tObj;
        }

        public static string Serialize<T>(string file, T tObj)
        {
            try
            {
                System.Runtime.Serialization.IFormatter formatter = new BinaryFormatter();
                using (System.IO.Stream stream = new System.IO.FileStream(file, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None))
                {
                    formatter.Serialize(stream, tObj);
                }
                // The path on success, an empty string on any failure; an existing file is
                // replaced.
                return file;
            }
            catch
            {
                return string.Empty;
            }
        }
    }
}
