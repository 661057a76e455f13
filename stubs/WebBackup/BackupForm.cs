// Stand-in for WebBackup.dll, which uploads moved data to the vendor's web backup service; the
// service can't be reached. It keeps the upload in a local folder instead: the setting
// WebBackupFolder of the program's config (relative to the program's folder, default WebBackup).
// See stubs/README.md.
using System;
using System.Configuration;
using System.IO;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Forms;

namespace WebBackup
{
    public class BackupForm
    {
        public BackupForm(iPhoneInterface mobile, ResourceInterface resource)
        {
        }

        /// <summary>
        /// Stores the sorted export folder (its Item* folders) under the backup folder.
        /// </summary>
        public void UploadDataTransport(string folder)
        {
            string backup = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings["WebBackupFolder"] ?? "WebBackup", Path.GetFileName(folder));
            foreach (string file in Directory.GetFiles(folder, "*", SearchOption.AllDirectories))
            {
                string target = Path.Combine(backup, file.Substring(folder.Length).TrimStart(Path.DirectorySeparatorChar));
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                File.Copy(file, target, true);
            }
        }
    }
}
