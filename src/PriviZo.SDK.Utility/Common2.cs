using System;
using System.Linq;
using System.Reflection;

namespace PriviZo.SDK.Utility
{
    /// <summary>
    /// Reaches classes of modules that are loaded at run time by file and name.
    /// </summary>
    public static class Common2
    {
        public enum enmCallType
        {
            Method
        }

        /// <summary>
        /// Creates the class of the given simple name from the assembly file.
        /// </summary>
        public static object LoadClass(string dllPath, string className, object[] args)
        {
            Type type = Assembly.LoadFrom(dllPath).GetTypes().First(t => t.Name == className);
            return Activator.CreateInstance(type, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, args, null);
        }

        public static object ndCallByName(object target, string name, enmCallType callType, object[] args)
        {
            return target.GetType().InvokeMember(name, BindingFlags.InvokeMethod | BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, target, args);
        }
    }
}
