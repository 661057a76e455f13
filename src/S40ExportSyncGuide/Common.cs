/*
 * Shared helpers for folder creation, binary files and database values. Deserialize reads an
 * object through BinaryFormatter with a RestrictedBinder that accepts types from one assembly plus
 * a fixed set of framework types. On any failure it returns default(T) instead of throwing.
 * Serialize writes with no binder and reports failure as false. GetValue converts a database value
 * to T and falls back to a default for null, DBNull or a failed conversion.
 */
using System;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.InteropServices;

namespace S40ExportSyncGuide
{
	public static class Common
	{
        public static string MobileFoder = MobileAPI.Common.MobileFoder;
        public static string MobileTempFoder = MobileAPI.Common.MobileTempFoder;

        /// <summary>
        /// CreateDirectory also makes any missing parent folders, and an existing folder is left as
        /// it is.
        /// </summary>
        public static void CheckFolder(string folder)
        {
            if (!Directory.Exists(folder))
            {
                Directory.CreateDirectory(folder);
            }
        }
        /// <summary>
        /// The handle from libiconv_open goes to libiconv and is released with libiconv_close.
        /// </summary>
        [DllImport("iconv.dll", CallingConvention = CallingConvention.Cdecl)]
        private static extern IntPtr libiconv_open(IntPtr tocode, IntPtr fromcode);

        [DllImport("iconv.dll", CallingConvention = CallingConvention.Cdecl)]
        private static extern int libiconv(IntPtr cd, ref IntPtr inbuf, ref int inbytesleft, ref IntPtr outbuf, ref int outbytesleft);

        [DllImport("iconv.dll", CallingConvention = CallingConvention.Cdecl)]
        private static extern int libiconv_close(IntPtr cd);

		/// <summary>
		/// 只允许反序列化预期的类型
		/// </summary>
		private sealed class RestrictedBinder : SerializationBinder
		{
			private readonly Assembly allowedAssembly;

			public RestrictedBinder(Type rootType)
			{
				// For a T such as string or object, whose assembly is the core library, the
				// allowed assembly becomes this one instead, since the core library would admit
				// nearly every framework type.
				allowedAssembly = rootType.Assembly == typeof(object).Assembly ? typeof(Common).Assembly : rootType.Assembly;
			}

			public override Type BindToType(string assemblyName, string typeName)
			{
				// With throwOnError false, a name that can't be resolved yields null and is
				// rejected like a disallowed type.
				Type type = Type.GetType(typeName + ", " + assemblyName, false);
				if (type == null || !IsAllowed(type))
				{
					throw new SerializationException("Type not allowed: " + typeName);
				}
				return type;
			}

			private bool IsAllowed(Type type)
			{
				if (type.IsArray)
				{
					return IsAllowed(type.GetElementType());
				}
				// A generic type passes when every type argument passes and its definition is
				// local, in System.Collections.Generic or Nullable<>; Dictionary<string, int>
				// passes, while Dictionary<string, Uri> fails on Uri.
				if (type.IsGenericType)
				{
					foreach (Type arg in type.GetGenericArguments())
					{
						if (!IsAllowed(arg))
						{
							return false;
						}
					}
					Type definition = type.GetGenericTypeDefinition();
					return definition.Assembly == allowedAssembly
						|| definition.Namespace == "System.Collections.Generic"
						|| definition == typeof(Nullable<>);
				}
				if (type.Assembly == allowedAssembly)
				{
					return true;
				}
				return type.IsPrimitive || type.IsEnum || type == typeof(string) || type == typeof(decimal)
					|| type == typeof(DateTime) || type == typeof(TimeSpan) || type == typeof(Guid) || type == typeof(DBNull);
			}
		}
		
		/// <summary>
		/// 从二进制文件中反序列化对象
		/// </summary>
		/// <typeparam name="T">对象类型</typeparam>
		/// <param name="file">反序列化二进制文件</param>
		/// <returns>反序列对象</returns>
		public static T Deserialize<T>(string file)
		{
			// This stays default(T) when the file is missing, can't be read or holds a rejected
			// type, because the catch swallows every exception.
			T tObj = default(T);
			try
			{
				IFormatter formatter = new BinaryFormatter();    //反序列化
				formatter.Binder = new RestrictedBinder(typeof(T));
				using (Stream stream = new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.Read))
				{
					tObj = (T)formatter.Deserialize(stream);
				}
			}
			catch { }
			return tObj;
		}

		/// <summary>
		/// 序列化对象到二进制文件中
		/// </summary>
		/// <typeparam name="T">对象类型</typeparam>
		/// <param name="file">序列化文件</param>
		/// <param name="tObj">序列化对象</param>
		/// <returns>是否成功</returns>
		public static bool Serialize<T>(string file, T tObj)
		{
			try
			{
				IFormatter formatter = new BinaryFormatter();    //序列化
				// FileMode.Create truncates an existing file before writing, so a failed Serialize
				// can leave it empty or partial.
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
        /// 将数据库元素数据替换为默认值，如果数据库元素数据为NULL或者DBNull
        /// </summary>
        /// <typeparam name="T">获取的数据类型</typeparam>
        /// <param name="DBData">数据库数据</param>
        /// <param name="defaultValue">默认值</param>
        /// <returns>转换后返回的的数据类型</returns>
        public static T GetValue<T>(object DBData, object defaultValue)
        {
            try
            {
                // For example, GetValue<int>(DBNull.Value, 0) gives 0 and GetValue<int>("12", 0)
                // gives 12.
                if (DBData == null || DBData is DBNull)
                {
                    return (T)Convert.ChangeType(defaultValue, typeof(T));
                }
                return (T)Convert.ChangeType(DBData, typeof(T));
            }
            catch
            {
                // A FormatException, InvalidCastException or OverflowException lands here, so
                // GetValue<int>("abc", -1) gives -1; a default that can't be converted to T throws
                // from this line.
                return (T)Convert.ChangeType(defaultValue, typeof(T));
            }
        }
	}
}
