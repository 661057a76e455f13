/*
 * Holds a 36-character symbol string and an enum that numbers five mobile platforms from 0.
 */
namespace Brisavik{
    class BRMath{
        const string BASESTR32 = "123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ=";// No "0" only "O"
        internal enum PlatformType{
            iOS, //0
            Android,//1
            Symbian,//2
            WM,//3

            WP7,//4

        }
    }
}
