/*
 * Shows a window with one button for each kind of source phone. Each source button's handler
 * closes this window, runs that source's export wizard into the temp folder, then runs the shared
 * iPhoneImportForm dialog with ndMobile and ndResource. When that dialog returns OK and reports
 * that a backup was requested, the handler passes the export folder to BackupDataToWeb.
 * BackupDataToWeb sorts the folder's contents into Item* subfolders and deletes whatever it does
 * not recognise. It then hands the folder to an upload method that is looked up by name in
 * WebBackup.dll.
 */
using System;
using System.Windows.Forms;
using System.IO;

using SDK = PriviZo.SDK;
using NDWin = PriviZo.Windows;
using NDMobile = PriviZo.Mobile;

using iPhoneExport = iPhoneExportSyncGuide;
using iPhoneImport = iPhoneImportSyncGuide;
using AndroidExport = AndoridSyncGuide;

namespace PriviZo.Functions.DataTransport
{
    public partial class SelectConnectForm : NDWin.Forms.ndGuiBaseForm
    {
        #region Constructor
        /// <summary>
        /// Only the iPhone, WM and Android handlers write this field, each before its wizard runs.
        /// The Nokia and S40 handlers keep their folder in a local variable, so the field holds
        /// whatever one of the first three handlers last set.
        /// </summary>
        private string strExportFolder = string.Empty;
        private string destinationSerial = string.Empty;

        /// <summary>
        /// The Mobile argument becomes ndMobile, the device handed to every import dialog and to
        /// the web backup class built in BackupDataToWeb.
        /// </summary>
        public SelectConnectForm(NDMobile.iPhone.iPhoneInterface Mobile,
            NDWin.Forms.ResourceInterface iResource,string destinationSerial)
        {
            // InitializeComponent builds the designer controls; ndMobile is declared among the
            // designer fields but is only assigned on the next line.
            InitializeComponent();
            this.ndMobile = Mobile;

            // ndResource supplies the strings in SetInterface, plus the language file and failure
            // display used by each click handler.
            this.ndResource = iResource;
            this.destinationSerial = destinationSerial;

            // The counter is bumped only when the type name "SelectConnectForm" is a key in
            // iPhonePCSuiteFunctionDic; otherwise construction records nothing.
            if (SDK.Utility.FunctionMapping.iPhonePCSuiteFunctionDic.ContainsKey(typeof(PriviZo.Functions.DataTransport.SelectConnectForm).Name))
            {
                SDK.Utility.BinReader.GetInstance().AddpCount(SDK.Utility.FunctionMapping.iPhonePCSuiteFunctionDic[typeof(PriviZo.Functions.DataTransport.SelectConnectForm).Name]);
            }
        }
        #endregion

        #region SetInterface
        /// <summary>
        /// 设置默认的窗口资源
        /// </summary>
        protected override void SetInterface()
        {
            // 设置语言
            base.SetInterface();

            btn_exit.Text = ndResource.Language.GetString("Common.Button.Exit");
            // Each source button has designer placeholder text beginning with "#". Here it is
            // replaced through a pair of keys, DataTransport.Button.From<X> for the caption and
            // From<X>Tip for the tooltip.
            btn_ExportFromiPhone.ndText = ndResource.Language.GetString("DataTransport.Button.FromiPhone");
            btn_ExportFromiPhone.ndToolTip = ndResource.Language.GetString("DataTransport.Button.FromiPhoneTip");
            btn_ExportFromWM.ndText = ndResource.Language.GetString("DataTransport.Button.FromWM");
            btn_ExportFromWM.ndToolTip = ndResource.Language.GetString("DataTransport.Button.FromWMTip");
            btn_ExportFromAndroid.ndText = ndResource.Language.GetString("DataTransport.Button.FromAndroid");
            btn_ExportFromAndroid.ndToolTip = ndResource.Language.GetString("DataTransport.Button.FromAndroidTip");
            btn_ExportFromNokia.ndText = ndResource.Language.GetString("DataTransport.Button.FromNokia");
            btn_ExportFromNokia.ndToolTip = ndResource.Language.GetString("DataTransport.Button.FromNokiaTip");
            btn_ExportFromS40.ndText = ndResource.Language.GetString("DataTransport.Button.FromS40");
            btn_ExportFromS40.ndToolTip = ndResource.Language.GetString("DataTransport.Button.FromS40Tip");

            // The window title comes from its own key, DataTransport.Text, separate from the
            // button keys.
            this.Text = ndResource.Language.GetString("DataTransport.Text");
        }
        #endregion
       
        #region 上传数据

        /// <summary>
        /// Rearranges the export folder in place, then uploads it; if the folder does not exist,
        /// nothing is changed or uploaded.
        /// </summary>
        private void BackupDataToWeb(string strExportFolder)
        {
            if (!Directory.Exists(strExportFolder))
            {
                return;
            }

            // Both listings are taken before anything is moved, so the Item* folders created below
            // never appear in the directory loop, which would otherwise delete or move them.
            string[] dirs = Directory.GetDirectories(strExportFolder);
            string[] files = Directory.GetFiles(strExportFolder);

            bool backup = false;

            foreach (string file in files)
            {
                string name = Path.GetFileName(file);
                string subPath = string.Empty;
                string destFile = string.Empty;

                // Names are compared in lower case, so "SMS.DAT" matches too; for example
                // <folder>/sms.dat ends up as <folder>/ItemSMS/sms.dat.
                switch (name.ToLower())
                {
                    case "sms.dat":
                        subPath = Path.Combine(strExportFolder, "ItemSMS");
                        break;
                    case "callhistory.dat":
                        subPath = Path.Combine(strExportFolder, "ItemCallHistory");
                        break;
                    case "note.dat":
                        subPath = Path.Combine(strExportFolder, "ItemNote");
                        break;
                    case "calendar.dat":
                        subPath = Path.Combine(strExportFolder, "ItemCalendar");
                        break;
                }

                // Each entry has its own empty catch, so a file that cannot be moved or deleted is
                // skipped and the loop continues with the rest.
                try
                {
                    // Any file other than the four recognised names is deleted, so only those data
                    // files remain, each alone in its own Item folder.
                    if (subPath == string.Empty)
                    {
                        File.Delete(file);
                    }
                    else
                    {
                        // The flag is set before the move is attempted, so an upload still happens
                        // even if this move then fails inside the try.
                        backup = true;
                        destFile = Path.Combine(subPath, name);

                        // A leftover Item folder is removed with its contents, so old data is not
                        // uploaded alongside the new file; File.Move would also throw if the
                        // destination file already existed.
                        if (Directory.Exists(subPath))
                        {
                            Directory.Delete(subPath, true);
                        }

                        Directory.CreateDirectory(subPath);
                        File.Move(file, destFile);
                    }
                }
                catch
                { }
            }

            foreach (string strDir in dirs)
            {
                string name = Path.GetFileName(strDir);
                string subPath = string.Empty;
                string destFile = string.Empty;

                // The only directory kept is one named "contact" in any letter case, which moves
                // to <folder>/ItemContact/contact.
                switch (name.ToLower())
                {
                    case "contact":
                        subPath = Path.Combine(strExportFolder, "ItemContact");
                        break;
                }

                try
                {
                    if (subPath == string.Empty)
                    {
                        // This non-recursive Directory.Delete throws on a non-empty directory, and
                        // the empty catch then leaves that directory where it is.
                        Directory.Delete(strDir);
                    }
                    else
                    {
                        backup = true;
                        destFile = Path.Combine(subPath, name);

                        if (Directory.Exists(subPath))
                        {
                            Directory.Delete(subPath, true);
                        }

                        Directory.CreateDirectory(subPath);
                        Directory.Move(strDir, destFile);
                    }
                }
                catch
                { }
            }

            // The upload runs only if at least one recognised file or the contact directory was
            // found.
            if (backup)
            {
                string webBackupDll = Path.Combine(SDK.Utility.Folder.DllsFolder, "WebBackup.dll");
                // The BackupForm class is loaded by name from the dlls folder, with ndMobile and
                // ndResource as its two constructor arguments. UploadDataTransport is then called
                // on it by name with the rearranged folder.
                object backupCore = SDK.Utility.Common2.LoadClass(
                                                                    webBackupDll,
                                                                    "BackupForm",
                                                                    new object[2] { ndMobile, ndResource });

                SDK.Utility.Common2.ndCallByName(backupCore,
                                                "UploadDataTransport",
                                                SDK.Utility.Common2.enmCallType.Method,
                                                new object[1] { strExportFolder });
            }
        }
        #endregion

        /// <summary>
        /// The folder is passed by ref, so the wizard may replace the temp path; the import dialog
        /// and the backup then use whatever path the wizard left.
        /// </summary>
        private void btn_ExportFromiPhone_Click(object sender, EventArgs e)
        {
            try
            {
                // Closing comes first, so the export and import dialogs run after this window is
                // closed; any exception from here on goes to ShowFailure.
                this.Close();
                string language = ndResource.Language.CurrentLanguage.LangFile;

                // 1.1 选择目标文件夹
                strExportFolder = SDK.Utility.Folder.TempFolder;

                // 1.2 数据转移
                iPhoneExport.PlatForm platForm = iPhoneExport.PlatForm.Mac;

                // 设置要导出的数据
                iPhoneExport.ExportOption option = iPhoneExport.ExportOption.All;

                // Only an OK from the export wizard leads to the import step; any other result
                // ends the handler without a message.
                if (iPhoneExport.iPhoneExportForm.ShowDialog(ref strExportFolder,
                                                                language,
                                                                platForm,
                                                                option,
                                                                    false) == DialogResult.OK)
                {
                    bool backup = false;
                    // The import dialog reports through backup whether a web backup was chosen;
                    // the upload needs both an OK result and a true flag.
                    DialogResult openResult = iPhoneImport.iPhoneImportForm.ShowDialog(strExportFolder,
                                                                                        language,
                                                                                        ndMobile,
                                                                                        ndResource,
                                                                                        out backup);

                    if (openResult == DialogResult.OK)
                    {
                        if (backup)
                        {
                            BackupDataToWeb(strExportFolder);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions from the wizards, the import dialog and BackupDataToWeb's upload
                // calls all end here; the file moves inside BackupDataToWeb already catch their
                // own.
                DataTransportHelper.ShowFailure(ndResource, ex);
            }
        }

        /// <summary>
        /// Uses the MobileSyncGuide wizard, whose PlatForm enum is nested in MobileExportForm, and
        /// then the same import and backup steps as the other handlers.
        /// </summary>
        private void btn_ExportFromWM_Click(object sender, EventArgs e)
        {
            // Close and the language lookup sit outside the try here, so an exception from them is
            // not shown as a failed move as in the other handlers.
            this.Close();
            string language = ndResource.Language.CurrentLanguage.LangFile;

            try
            {
                // 1.1 选择目标文件夹
                strExportFolder = SDK.Utility.Folder.TempFolder;

                // 1.2 数据转移
                MobileSyncGuide.MobileExportForm.PlatForm platForm = MobileSyncGuide.MobileExportForm.PlatForm.Mac;

                // 设置要导出的数据
                MobileSyncGuide.ExportOption option = MobileSyncGuide.ExportOption.All;

                if (MobileSyncGuide.MobileExportForm.ShowDialog(   ref strExportFolder,
                                                                        language,
                                                                        platForm,
                                                                        option) == DialogResult.OK)
                {                    
                    bool backup = false;
                    DialogResult openResult = iPhoneImport.iPhoneImportForm.ShowDialog(strExportFolder,
                                                                                        language,
                                                                                        ndMobile,
                                                                                        ndResource,
                                                                                        out backup);

                    if (openResult == DialogResult.OK)
                    {
                        if (backup)
                        {
                            BackupDataToWeb(strExportFolder);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                DataTransportHelper.ShowFailure(ndResource, ex);
            }
        }

        /// <summary>
        /// Same flow as the iPhone handler, using the wizard behind the AndroidExport alias and
        /// exporting all options.
        /// </summary>
        private void btn_ExportFromAndroid_Click(object sender, EventArgs e)
        {
            try
            {
                this.Close();
                string language = ndResource.Language.CurrentLanguage.LangFile;

                // 1.1 选择目标文件夹
                strExportFolder = SDK.Utility.Folder.TempFolder;

                // 1.2 数据转移
                AndroidExport.PlatForm platForm = AndroidExport.PlatForm.Mac;

                // 设置要导出的数据
                AndroidExport.ExportOption option = AndroidExport.ExportOption.All;

                if (AndroidExport.AndroidExportForm.ShowDialog(ref strExportFolder,
                                                                language,
                                                                platForm,
                                                                option) == DialogResult.OK)
                {
                    bool backup = false;
                    DialogResult openResult = iPhoneImport.iPhoneImportForm.ShowDialog(strExportFolder,
                                                                                        language,
                                                                                        ndMobile,
                                                                                        ndResource,
                                                                                        out backup);

                    if (openResult == DialogResult.OK)
                    {
                        if (backup)
                        {
                            BackupDataToWeb(strExportFolder);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                DataTransportHelper.ShowFailure(ndResource, ex);
            }
        }

        /// <summary>
        /// The Symbian wizard takes no export option; the folder lives in the local
        /// strExportfolder, so the strExportFolder field is left unchanged.
        /// </summary>
        private void btn_ExportFromNokia_Click(object sender, EventArgs e)
        {
            try
            {
                this.Close();
                string language = ndResource.Language.CurrentLanguage.LangFile;

                // 1.1 选择目标文件夹
                string strExportfolder = SDK.Utility.Folder.TempFolder;

                // 1.2 数据转移
                SymbianDevice.PlatForm platForm = SymbianDevice.PlatForm.Mac;

                // As in the other handlers, the ref path returned by the wizard is the one passed
                // on to the import dialog and the backup.
                if (SymbianDevice.SymbianExportForm.ShowDialog(ref strExportfolder,
                                                                        language,
                                                                        platForm) == DialogResult.OK)
                {
                    bool backup = false;
                    DialogResult openResult = iPhoneImport.iPhoneImportForm.ShowDialog(strExportfolder,
                                                                                        language,
                                                                                        ndMobile,
                                                                                        ndResource,
                                                                                        out backup);

                    if (openResult == DialogResult.OK)
                    {
                        if (backup)
                        {
                            BackupDataToWeb(strExportfolder);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                DataTransportHelper.ShowFailure(ndResource, ex);
            }
        }

        /// <summary>
        /// Unlike the All option passed by the iPhone, WM and Android handlers, this handler asks
        /// the S40 wizard only for contacts, messages and call history, combined as flags.
        /// </summary>
        private void btn_ExportFromS40_Click(object sender, EventArgs e)
        {
            try
            {
                this.Close();
                string language = ndResource.Language.CurrentLanguage.LangFile;

                // 1.1 选择目标文件夹
                string strExportfolder = SDK.Utility.Folder.TempFolder;

                // 1.2 数据转移
                S40ExportSyncGuide.PlatForm platForm = S40ExportSyncGuide.PlatForm.Mac;

                // 设置要导出的数据
                S40ExportSyncGuide.ExportOption option =
                    S40ExportSyncGuide.ExportOption.Contact
                    | S40ExportSyncGuide.ExportOption.Message
                    | S40ExportSyncGuide.ExportOption.CallHistory;

                if (S40ExportSyncGuide.S40ExportForm.ShowDialog(ref strExportfolder,
                                                                        language,
                                                                        platForm,
                                                                        option) == DialogResult.OK)
                {
                    // 1.3 导入到iPhone
                    bool backup = false;
                    DialogResult openResult = iPhoneImport.iPhoneImportForm.ShowDialog(strExportfolder,
                                                                                        language,
                                                                                        ndMobile,
                                                                                        ndResource,
                                                                                        out backup);

                    if (openResult == DialogResult.OK)
                    {
                        if (backup)
                        {
                            BackupDataToWeb(strExportfolder);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Failures go through the same DataTransportHelper.ShowFailure call used by the
                // other handlers.
                DataTransportHelper.ShowFailure(ndResource, ex);
            }
        }
    }
}
