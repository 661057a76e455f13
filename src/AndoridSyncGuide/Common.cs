/*
 * Shared helpers for folders, Windows file names, writing objects to files and reading them back
 * with BinaryFormatter, and turning database values into typed values with a fallback. Deserialize
 * binds types through RestrictedSerializationBinder, which limits them to the assembly of T, the
 * core library and this assembly. Serialize, Deserialize and GetValue swallow every exception and
 * report failure through their return value.
 */
using System;
using System.IO;
using DriverDetchor;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using System.Reflection;

namespace AndoridSyncGuide
{
    public static class Common
    {
        /// <summary>
        /// Creates any missing parent folders as well. An existing folder is left untouched.
        /// </summary>
        public static void CheckFolder(string folder)
        {
            if (!Directory.Exists(folder))
            {
                Directory.CreateDirectory(folder);
            }
        }

        /// <summary>
        /// Characters not allowed in Windows file names.
        /// </summary>
        private static char[] _invalidChars = "\\/:*?\"<>|".ToCharArray();
        public static string MobileFoder = "";

        [DllImport("iconv.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private extern static IntPtr libiconv_open(IntPtr tocode, IntPtr fromcode);

        [DllImport("iconv.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private extern static int libiconv(IntPtr cd, ref IntPtr inbuf, ref int inbytesleft, ref IntPtr outbuf, ref int outbytesleft);

        [DllImport("iconv.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.Cdecl)]
        private extern static int libiconv_close(IntPtr cd);

        /// <summary>
        /// Returns the same array instance on every call, so a change a caller makes to it is seen
        /// by all callers.
        /// </summary>
        public static char[] InvalidFileNameChars
        {
            get
            {
                return _invalidChars;
            }
        }

        /// <summary>
        /// Returns default(T) on any failure, including a type the binder rejects.
        /// </summary>
        public static T Deserialize<T>(string file)
        {
            T tObj = default(T);

            try
            {
                System.Runtime.Serialization.IFormatter formatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                // A type outside the three listed assemblies makes the binder throw inside
                // Deserialize. That exception is caught below, and default(T) is returned.
                formatter.Binder = new RestrictedSerializationBinder(typeof(T).Assembly, typeof(object).Assembly, Assembly.GetExecutingAssembly());
                // FileShare.Read lets other readers open the file while it is being read here.
                using (System.IO.Stream stream = new System.IO.FileStream(file, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read))
                {
                    tObj = (T)formatter.Deserialize(stream);
                }
            }
            catch
            {

            }
            return tObj;
        }

        /// <summary>
        /// Returns false on any error.
        /// </summary>
        public static bool Serialize<T>(string file, T tObj)
        {
            try
            {
                System.Runtime.Serialization.IFormatter formatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                // FileMode.Create replaces an existing file, and FileShare.None keeps others out
                // while it is written.
                using (System.IO.Stream stream = new System.IO.FileStream(file, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None))
                {
                    formatter.Serialize(stream, tObj);
                }

                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Returns defaultValue for null, DBNull or a failed conversion. Example:
        /// GetValue&lt;int&gt;("12", 0) returns 12, and GetValue&lt;int&gt;("x", 0) returns 0.
        /// </summary>
        public static T GetValue<T>(object dbData, T defaultValue)
        {
            T result = defaultValue;
            try
            {
                // Convert.ChangeType needs an IConvertible value. For example, GetValue<int>("2",
                // 0) gives 2, while a value that cannot convert throws and leaves defaultValue.
                if ((dbData == null) || (dbData is DBNull))
                    result = defaultValue;
                else
                    result = (T)Convert.ChangeType(dbData, typeof(T));
            }
            catch
            {
            }
            return result;
        }
    }

    /// <summary>
    /// Restricts BinaryFormatter to types defined in a fixed set of assemblies.
    /// </summary>
    internal sealed class RestrictedSerializationBinder : SerializationBinder
    {
        private readonly Assembly[] allowedAssemblies;

        /// <summary>
        /// Null entries in the list are skipped when binding.
        /// </summary>
        public RestrictedSerializationBinder(params Assembly[] allowedAssemblies)
        {
            this.allowedAssemblies = allowedAssemblies;
        }

        /// <summary>
        /// Assemblies are matched by simple name, ignoring version and case; a type that is not
        /// found in any allowed assembly throws.
        /// </summary>
        public override Type BindToType(string assemblyName, string typeName)
        {
            // A full display name is reduced to its simple name, so version, culture and public
            // key play no part in the match.
            string name = new AssemblyName(assemblyName).Name;
            foreach (Assembly assembly in allowedAssemblies)
            {
                if (assembly != null && string.Equals(assembly.GetName().Name, name, StringComparison.OrdinalIgnoreCase))
                {
                    // Passing false returns null instead of throwing, so the next allowed assembly
                    // with the same simple name is tried.
                    Type type = assembly.GetType(typeName, false);
                    if (type != null)
                        return type;
                }
            }
            throw new SerializationException("Type is not allowed: " + typeName);
        }
    }
}
