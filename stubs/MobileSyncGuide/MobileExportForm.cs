// Stand-in for MobileSyncGuide.dll, the wizard that exports a Windows Mobile phone's data; the
// wizard is not in the tree. It copies the data of the WM phone attached now (its folder's Data/:
// Contact/, SMS.dat, CallHistory.dat, Calendar.dat, Note.dat) into a dated export folder. See
// stubs/README.md.
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using DriverDetchor;

namespace MobileSyncGuide
{
    [Flags]
    public enum ExportOption
    {
        Book = 1,
        Calendar = 2,
        Sms = 4,
        Task = 8,
        Call = 16,
        Music = 32,
        Photo = 64,
        All = Book | Calendar | Sms | Task | Call | Music | Photo
    }

    public static class MobileExportForm
    {
        public enum PlatForm
        {
            PhoneSystem,
            Mac
        }

        /// <summary>
        /// Exports into a dated folder under folder and hands that folder back; Cancel when no
        /// WM phone is attached.
        /// </summary>
        public static DialogResult ShowDialog(ref string folder, string langFile, PlatForm plat, ExportOption option)
        {
            DriverInfo phone = DriverHelper.GetDrivers().Find(d => d.Kind == "WM");
            if (phone == null)
            {
                return DialogResult.Cancel;
            }
            string baseName = Path.Combine(folder, "WM(" + DateTime.Now.ToString("yyyy-MM-dd") + ")");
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
                { ExportOption.Calendar, "Calendar.dat" },
                { ExportOption.Task, "Note.dat" }
            };
            foreach (var item in items)
            {
                string source = Path.Combine(phone.Folder, "Data", item.Value);
                if ((option & item.Key) != item.Key) continue;
                if (File.Exists(source))
                {
                    File.Copy(source, Path.Combine(exportFolder, item.Value));
                }
                else if (Directory.Exists(source))
                {
                    Directory.CreateDirectory(Path.Combine(exportFolder, item.Value));
                    foreach (string file in Directory.GetFiles(source))
                    {
                        File.Copy(file, Path.Combine(exportFolder, item.Value, Path.GetFileName(file)));
                    }
                }
            }
            folder = exportFolder;
            return DialogResult.OK;
        }
    }
}
