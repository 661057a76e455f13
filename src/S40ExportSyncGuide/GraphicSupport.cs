/*
 * Declares the GraphicSupport class, which has no members of its own.
 */
using System.Drawing.Drawing2D;

namespace S40ExportSyncGuide
{
    public class GraphicSupport
    {
    }
}
