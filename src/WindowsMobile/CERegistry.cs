/*
 * Holds four static root keys, each created once at type load from a fixed handle value and a
 * backslash-prefixed hive path, with both trailing flags set to true.
 */
namespace WindowsMobile
{
    public sealed class CERegistry
    {
        #region Public Registry Instances
        public static readonly CERegistryKey LocalMachine = new CERegistryKey(0x80000002u, "\\HKEY_LOCAL_MACHINE", true, true);
        public static readonly CERegistryKey CurrentUser = new CERegistryKey(0x80000001u, "\\HKEY_CURRENT_USER", true, true);
        public static readonly CERegistryKey ClassesRoot = new CERegistryKey(0x80000000u, "\\HKEY_CLASSES_ROOT", true, true);
        public static readonly CERegistryKey Users = new CERegistryKey(0x80000003u, "\\HKEY_USERS", true, true);
        #endregion
    }
}
