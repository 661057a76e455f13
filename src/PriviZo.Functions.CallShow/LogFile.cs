/*
 * Selects a log category by code, from Trace 0 to SQL 3.
 */
namespace PriviZo.Functions.CallShow

{
    public enum LogFile
    {
        Error = 2,
        SQL = 3,
        Trace = 0,
        Warning = 1
    }
}
