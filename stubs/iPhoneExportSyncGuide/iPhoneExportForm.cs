// Stand-in for iPhoneExportSyncGuide.dll, the wizard that exports an old iPhone's data; the
// wizard is not in the tree. It copies the data of the iPhone connected now (its Data/ folder:
// Contact/, SMS.dat, CallHistory.dat, Calendar.dat) into a dated export folder. See stubs/README.md.
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using PriviZo.Mobile.iPhone;

namespace iPhoneExportSyncGuide
{
    public enum PlatForm
    {
        iPhone,
        Mac
    }

    [Flags]
    public enum ExportOption
    {
        Book = 1,
        Calendar = 2,
        Sms = 4,
        Call = 8,
        Music = 16,
        Photo = 32,
        All = Book | Calendar | Sms | Call | Music | Photo
    }

    public static class iPhoneExportForm
    {
        /// <summary>
        /// Exports into a dated folder under folder and hands that folder back; Cancel when no
        /// iPhone is connected.
        /// </summary>
        public static DialogResult ShowDialog(ref string folder, string langFile, PlatForm plat, ExportOption option, bool skipConnectPanel)
        {
            iPhoneInterface iphone = new iPhoneInterface();
            if (!iphone.IsConnected)
            {
                return DialogResult.Cancel;
            }
            string baseName = Path.Combine(folder, "iPhone(" + DateTime.Now.ToString("yyyy-MM-dd") + ")");
            string exportFolder = baseName;
            for (int i = 1; Directory.Exists(exportFolder); i++)
            {
                exportFolder = baseName + "_" + i;
            }
            Directory.CreateDirectory(exportFolder);
            var items = new Dictionary<ExportOption, string>
            {
                { ExportOption.Book, "Contact" },
                { ExportOption.Sms, "SMS.dat" },
                { ExportOption.Call, "CallHistory.dat" },
                { ExportOption.Calendar, "Calendar.dat" }
            };
            foreach (var item in items)
            {
                List<string> files = new List<string>();
                if ((option & item.Key) == item.Key)
                {
                    iphone.DownFromPhone("/Data/" + item.Value, exportFolder, ref files);
                }
            }
            folder = exportFolder;
            return DialogResult.OK;
        }
    }
}
