using System.Drawing;
using System.Windows.Forms;

namespace SymbianDevice.Utils
{
    public class BitmapRegion
    {
        public BitmapRegion()
        {
        }

        /// <summary>
        /// Shapes the control to the image stretched over it: its region is the image's pixels that
        /// are not fully transparent. Without an image the control keeps its whole rectangle.
        /// </summary>
        public static void CreateControlRegion(Control control, Image image)
        {
            if (image == null || control.Width <= 0 || control.Height <= 0)
            {
                control.Region = null;
                return;
            }
            Region region = new Region(Rectangle.Empty);
            using (Bitmap bitmap = new Bitmap(image, control.Size))
            {
                for (int y = 0; y < bitmap.Height; y++)
                {
                    for (int x = 0; x < bitmap.Width; x++)
                    {
                        int start = x;
                        while (x < bitmap.Width && bitmap.GetPixel(x, y).A > 0) x++;
                        if (x > start) region.Union(new Rectangle(start, y, x - start, 1));
                    }
                }
            }
            control.Region = region;
        }
    }
}
