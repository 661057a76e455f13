/*
 * Numbers the client platforms 5 through 9, one code for each.
 */
namespace PriviZo.Functions.CallShow
{
    using System.Runtime.CompilerServices;

    public enum CallShowPlatFrom
    {
        WM = 6,
        Android = 7,
        S60 = 8,
        OMS = 9,
        iPhone = 5
    }
}
