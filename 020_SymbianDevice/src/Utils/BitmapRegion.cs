using System.Windows.Forms;

namespace SymbianDevice.Utils
{
    public class BitmapRegion
    {
        public BitmapRegion()
        {
        }
    }
}
