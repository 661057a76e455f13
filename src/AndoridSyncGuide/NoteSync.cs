/*
 * Declares the note sync item; its constructor only passes the device helper, interface, temp
 * folder and name to AndroidSyncBase.
 */
using System.Xml.Serialization;

using ICSharpCode.SharpZipLib.Zip;
using AndoridSyncGuide.Properties;
namespace AndoridSyncGuide
{
    public class NoteSync : AndroidSyncBase
    {
        internal NoteSync(AndroidDeviceHelper androidHelper, AndroidInterface android, string tmpFolder, string SyncName)
            : base(androidHelper, android, tmpFolder, SyncName)
        {
            
        }
    }
}
