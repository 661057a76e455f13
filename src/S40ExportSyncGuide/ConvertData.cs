/*
 * Converts database values to typed values with a fallback, saves and loads objects as binary
 * files, and carries progress details for a conversion event. Deserialize installs a binder that
 * admits types only from the core library, the assembly holding Uri, this assembly, and the
 * assemblies of the requested type, its array element and its generic arguments. Serialize and
 * Deserialize report failure by returning false or default(T) instead of throwing. The event
 * arguments keep step, total, text, cancel and interrupt values, which outside code can set but
 * not read.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters;
using System.Runtime.Serialization.Formatters.Binary;
using System.IO;

namespace S40ExportSyncGuide
{
    public class ConvertDataToDocNet
    {
        /// <summary>
        /// 数据类型转换函数
        /// </summary>
        /// <param name="DBData"></param>
        /// <param name="defaultvalue"></param>
        /// <returns></returns>
        static T GetValue<T>(object DBData, object defaultValue)
        {
            try
            {
                // Null and DBNull both fall back to defaultValue; e.g. GetValue<int>(DBNull.Value,
                // 0) gives 0, while GetValue<int>("12", 0) gives 12.
                if (DBData == null || DBData is DBNull)
                {
                    return (T)Convert.ChangeType(defaultValue, typeof(T));
                }
                return (T)Convert.ChangeType(DBData, typeof(T));
            }
            catch
            {
                // A value that cannot be converted, e.g. "abc" to int, also falls back; if
                // defaultValue itself cannot be converted, this call throws to the caller.
                return (T)Convert.ChangeType(defaultValue, typeof(T));
            }
        }


        /// <summary>
        /// 二进制文件反序列化
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="file"></param>
        /// <returns></returns>
        public static T Deserialize<T>(string file)
        {
            // Stays default(T) when the file is missing, unreadable or holds a refused type, so
            // callers see the same result as a stored default.
            T r = default(T);
            try
            {
                IFormatter formatter = new BinaryFormatter();
                // The binder is set before reading, so every type name found in the stream passes
                // through BindToType.
                formatter.Binder = new TrustedTypeBinder(typeof(T));
                using (Stream stream = new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read)) 
                {
                    r = (T)formatter.Deserialize(stream);
                }
            }
            catch
            {

            }
            return r;
        }


        /// <summary>
        /// 将对象序列化成二进制文件，该文件可以被反序列化
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="file">写入的文件名</param>
        /// <param name="tObj">需要序列化的对象</param>
        public static bool Serialize<T>(string file, T tObj)
        {
            try
            {
                IFormatter formatter = new BinaryFormatter();
                // FileMode.Create replaces any existing file at this path.
                using (Stream stream = new FileStream(file, FileMode.Create, FileAccess.Write, FileShare.None))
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
        /// 仅允许反序列化可信程序集中的类型
        /// </summary>
        private sealed class TrustedTypeBinder : SerializationBinder
        {
            private readonly List<string> m_AllowedAssemblies = new List<string>();

            /// <summary>
            /// The core library, the Uri assembly and this assembly are allowed for every call; the
            /// rest comes from the requested type.
            /// </summary>
            public TrustedTypeBinder(Type rootType)
            {
                AddAssembly(typeof(object).Assembly);
                AddAssembly(typeof(Uri).Assembly);
                AddAssembly(typeof(TrustedTypeBinder).Assembly);
                AddType(rootType);
            }

            private void AddType(Type type)
            {
                // Arrays contribute their element type's assembly, so asking for Foo[] allows the
                // assembly defining Foo.
                if (type.IsArray)
                {
                    AddType(type.GetElementType());
                    return;
                }
                AddAssembly(type.Assembly);
                // Generic arguments are walked recursively, so List<Foo> allows both the core
                // library and Foo's assembly.
                if (type.IsGenericType)
                {
                    foreach (Type arg in type.GetGenericArguments())
                        AddType(arg);
                }
            }

            private void AddAssembly(Assembly assembly)
            {
                string name = assembly.GetName().Name;
                // Checked first so each simple name is stored once.
                if (!m_AllowedAssemblies.Contains(name))
                    m_AllowedAssemblies.Add(name);
            }

            public override Type BindToType(string assemblyName, string typeName)
            {
                // Only the simple name is compared, so version, culture and key in the stream's
                // assembly name do not affect the check; the full name is then used to load the
                // type, throwing if it cannot be found.
                string name = new AssemblyName(assemblyName).Name;
                if (!m_AllowedAssemblies.Contains(name))
                    throw new SerializationException("不允许反序列化的类型：" + typeName);
                return Type.GetType(typeName + ", " + assemblyName, true);
            }
        }
    }


    public class ConvertDataEventArgs : EventArgs
    {
        private int step, total;
        private bool cancel;
        private string text;
        private bool interrupt;
        public ConvertDataEventArgs()
            : this(0, 0, string.Empty)
        { }
        public ConvertDataEventArgs(int step, int total, string text)
            : this(step, total, text, false)
        { }
        /// <summary>
        /// Cancel always starts false; only the setter changes it.
        /// </summary>
        public ConvertDataEventArgs(int step, int total, string text, bool interrupt)
        {
            this.step = step;
            this.total = total;
            this.text = text;
            this.cancel = false;
            this.interrupt = interrupt;
        }

        /// <summary>
        /// 当前步骤
        /// </summary>
        public int Step
        {
            set { step = value; }
        }

        /// <summary>
        /// 总步骤
        /// </summary>
        public int Total
        {
            set { total = value; }
        }

        /// <summary>
        /// 是否取消
        /// </summary>
        public bool Cancel
        {
            set { cancel = value; }
        }

        /// <summary>
        /// 文本
        /// </summary>
        public string Text
        {
            set { text = value; }
        }

        /// <summary>
        /// 是否中断
        /// </summary>
        public bool Interrupt
        {
            set { interrupt = value; }
        }
    }
}
