using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using AndoridSyncGuide.Properties;
using System.Diagnostics.CodeAnalysis;
using System.Data;
using System.Data.Common;
using System.Data.SQLite;
using System.Windows.Forms.VisualStyles;
using GDIControlLib.Controls;
using GDIControlLib;
using System.Runtime.CompilerServices;
using System.Linq;
using AndoridSyncGuide.SMS;
using ndPDI;
using DriverDetchor;

namespace AndoridSyncGuide
{
    public partial class AndroidExportForm : BaseForm
    {
        /// <summary>
        /// Endpoint used for phone model lookups by IMEI; only the constant is defined in this
        /// class.
        /// </summary>
        const string ImeiUrl = "http://pc.sync-vendor.example/mobilesnap/Default.aspx";
        private SyncManager ndSync = null;
        internal string ndFolder = string.Empty;
        private int mintStep = 1;
        private PlatForm _plat;
        private AndroidDeviceHelper androidHelper;
        DataTable mdtInfo = null;
        private bool isCancel = false;
        private string m_sourceSerialNo = string.Empty;
          Dictionary<string, string> needSoftDownloadUrls = null;
          string driverPack = string.Empty;
          List<string> localPaths = null;
          bool waitForInstalling = false;
          bool waitForInstall = false;
          DriverDetchor.DriverInfo m_tmpDriverInfo = null;
        private static ResourceInfo resourceInfo;
        /// <summary>
        /// 装机准备安装的列表
        /// </summary>
        private ExportList _exportList;
        /// <summary>
        /// 当前界面显示时的资源
        /// </summary>
        private ResourceInfo currentResourceInfo;
        /// <summary>
        /// Construction order matters: controls must exist before InitControls, and devices must be
        /// set up before DoStep shows the first step.
        /// </summary>
        internal AndroidExportForm(string tmpFolder, string sourceSerialNo, string langFile, PlatForm plat, ExportList exportList, ResourceInfo rInfo)
        {
            InitializeComponent();
            // Kept so the background can be reset later from the same resources.
            currentResourceInfo = rInfo;//保存起来，需要时重设Background
            _plat = plat;
            _exportList = exportList;
            pic4.Image = Resources.android_connected;
            pgbMain.Visible = false;
            lblMain.Visible = false;
            pgbSub.Visible = false;
            m_sourceSerialNo = sourceSerialNo;
            InitControls(tmpFolder, langFile, exportList);
            InitDevices();
            DoStep();
            // Gives the form input focus once the first step is shown.
            this.Select(); //这句的作用是让窗体拿到输入焦点
        }

        /// <summary>
        /// Cancel, recommend and added buttons all simply close the wizard.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnRecommend_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void btnAddedMTX_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
