/*
 * Keeps automatic SHSH backup state in one instance: a private constructor blocks outside
 * construction, a static instance and lock back the singleton, and Dispose releases the retriever.
 */
using PriviZo.Evts;
using PriviZo.Settings;
using PriviZo.Translate;
using PriviZo.Utility;
using SHSH;
using System;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;

namespace PriviZo.Functions.SHSH
{
    public class AutoBackupSHSH : IDisposable
    {

        BackgroundWorker worker;
        SHSHRetriever shshRetriever;
        string lastSerial;
        string shshBackupFolder;
        /// <summary>
        /// Read once from the translation service when the type initializes.
        /// </summary>
        static string SHSHFolderName = Translator.GetService<TranslateUI>().GetString("AutoBackupSHSH");
        #region 单例模式
        private static AutoBackupSHSH instance = null;
        private static readonly object locker = new object();
       //主构造函数
        private AutoBackupSHSH()
        {
           
        }

        public void Dispose()
        {
            // The constructor leaves the retriever unset, so this check keeps Dispose from
            // throwing on a fresh instance.
            if (this.shshRetriever != null)
                this.shshRetriever.Dispose();
        }
        #endregion

    }
}
