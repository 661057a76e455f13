/*
 * Forwards the phone daemon's commands and file operations to IPhoneService.API.AFCApplication,
 * and hands its results back. The command helpers all go through the five-argument ExecuteCmd,
 * which passes the command, the parameters, the result string and the timeout on. The file methods
 * call the matching AFCApplication method directly. The two copy methods report their outcome
 * once, through the completed callback, after the transfer call returns.
 */
using System;
using System.Collections.Generic;

namespace PriviZo.Mobile.iPhone {
    public delegate void iPhoneConnectEventHandler(object sender, NotificationMessage args);

    public delegate void DataTransferDelegate(long completeSize, long totalSize);

    public delegate void DataTransferCompletedDelegate(object sender, DataTransferCompletedEventArgs args);

    public class PhotoInfo {
    }

    public class PhotoParameter {
    }

    public partial class iPhoneInterface {
        #region 守护命令
        /// <summary>
        /// The plist file path travels as the command's parameter string.
        /// </summary>
        public bool PlistChange(String file, int timeOut) {
            string ret = "";
            return this.ExecuteCmd("PlistChange", file, ref ret, timeOut, false);
        }

        public bool ExecuteCmd(string cmd) {
            string ret = "";
            // Sends the bare command with no parameters and a timeout of 5, the same value
            // GetIMEIorIMSI uses.
            return this.ExecuteCmd(cmd, "", ref ret, 5, false);
        }

        public bool NotifySB(int timeOut) {
            string ret = "";
            return this.ExecuteCmd("ReloadPreferences", "", ref ret, timeOut, false);
        }

        public bool ExecuteCmd(string cmd, string parameters, ref string returnvalue, int timeOut, bool waitReturn) {
            return IPhoneService.API.AFCApplication.ExecuteCmd(cmd, parameters, ref returnvalue, timeOut);
        }

        private string GetIMEIorIMSI(string which) {
            string ret = "";
            // Returns the text written into ret. It starts empty, so an empty string comes back if
            // the call writes nothing into it.
            this.ExecuteCmd(which, "", ref ret, 5, true);
            return ret;
        }

        // The photo lists come from the daemon's scan, which no file here holds: nothing is found.
        public List<PhotoInfo> QuickScanFile(List<PhotoParameter> lstPathInfo, int timeOut) {
            return new List<PhotoInfo>();
        }

        public List<PhotoInfo> ScreenSnap(List<PhotoParameter> lstPathInfo, int timeOut) {
            return new List<PhotoInfo>();
        }
        #endregion

        #region 文件I/O
        public bool ScanDir(string dirPath, ref int fileCount, ref long totalSize, int timeOut) {
            return this.ScanDir(new List<string> { dirPath }, ref fileCount, ref totalSize, timeOut);
        }

        public bool ScanDir(List<String> dirPathList, ref int fileCount, ref long totalSize, int timeOut) {
            // The counters are reset once here and then passed by reference to the scan of every
            // directory. The loop stops at the first directory whose scan fails, so later
            // directories are not scanned.
            fileCount = 0;
            totalSize = 0;
            foreach (string dir in dirPathList) {
                if (!IPhoneService.API.AFCApplication.ScanDir(dir, ref fileCount, ref totalSize)) {
                    return false;
                }
            }
            return true;
        }

        public bool CopyToPhone(string sourceOnComputer, string destinationOniPhone, DataTransferDelegate progressCallback, DataTransferCompletedDelegate completedCallback, bool overwrite, ref List<string> FileList) {
            bool success = IPhoneService.API.AFCApplication.CopyToPhone(sourceOnComputer, destinationOniPhone, ref FileList);
            // The callback, when given, runs on the calling thread after the copy returns. In both
            // copy methods the phone path is the second argument and the computer path the third.
            if (completedCallback != null) {
                completedCallback(this, new DataTransferCompletedEventArgs(success, destinationOniPhone, sourceOnComputer, ""));
            }
            return success;
        }

        public bool DownFromPhone(string sourceOniPhone, string destinationOnComputer, DataTransferDelegate progressCallback, DataTransferCompletedDelegate completedCallback, bool overwrite, ref List<string> FileList) {
            bool success = IPhoneService.API.AFCApplication.DownFromPhone(sourceOniPhone, destinationOnComputer, ref FileList);
            if (completedCallback != null) {
                completedCallback(this, new DataTransferCompletedEventArgs(success, sourceOniPhone, destinationOnComputer, ""));
            }
            return success;
        }

        public string[] GetDirectories(string path) {
            return IPhoneService.API.AFCApplication.GetDirectories(path);
        }

        public string[] GetFiles(string path) {
            return IPhoneService.API.AFCApplication.GetFiles(path);
        }

        public long FileSize(string path) {
            return IPhoneService.API.AFCApplication.FileSize(path);
        }
        #endregion
    }
}
