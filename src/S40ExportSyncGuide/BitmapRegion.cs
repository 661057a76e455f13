/*
 * Declares the BitmapRegion class, which has no members of its own.
 */
using System.Drawing.Imaging;

namespace S40ExportSyncGuide
{
    public class BitmapRegion
    {
    }
}
