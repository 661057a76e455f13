/*
 * Platform identifiers 1–5; default(PlatForm) is 0, which names no member.
 */
namespace SymbianDevice
{
    public enum PlatForm
    {
        iPhone = 1,
        WM = 2,
        Android = 3,
        Symbain = 4,
        Mac = 5
    }

}
