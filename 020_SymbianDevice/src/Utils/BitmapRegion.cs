using System.Windows.Forms;
using IODX;

namespace SymbianDevice.Utils
{
    public class BitmapRegion
    {
        public BitmapRegion()
        {
        }
    }
}
