/*
 * A type with only a parameterless constructor and no state.
 */
namespace SymbianDevice.Utils
{
    public class Win32DataWriter
    {
        public Win32DataWriter()
        {
        }
    }
}
