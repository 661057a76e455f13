namespace SymbianDevice
{
    // No file says what Startup does; it is kept as an empty call.
    internal static class PriviZo
    {
        internal static void Startup() { }
    }
}
