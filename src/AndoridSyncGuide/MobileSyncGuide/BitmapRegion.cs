/*
 * Empty public class in the MobileSyncGuide namespace; it has no members.
 */
namespace MobileSyncGuide
{
    using AndoridSyncGuide;
    using System.Drawing.Drawing2D;

    public class BitmapRegion
    {
       
    }
}
