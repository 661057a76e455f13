/*
 * Shared state of the CallShowUpdate partial class: the interface and database objects it works
 * through, the threads that run an update, and the progress, completion and failure events. It
 * also keeps cached values such as the address hash, the own comment count and the show images.
 * The one-argument OnUpdateCompleted forwards to the two-argument overload with null as the first
 * argument.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Drawing.Imaging;
using iPhone.DB;
using iPhone.Net;
using iPhone.Net.Xml;
using iPhone.Function;
using iPhone.DB.SQLite;
using iPhone.DB.Utility;
using System.Net.NetworkInformation;
using System.Security.Cryptography;


namespace PriviZo.Functions.CallShow
{
    public partial class CallShowUpdate
    {
        #region Data Members

        //365接口
        private Interface91Show show91 = null;

        //91秀的数据库池
        private CallShowDB callDb = null;

        //编辑提示的翻译
        public enum LoadResult
        {
            /// <summary>
            /// Null comes first, so default(LoadResult) and any unassigned LoadResult field read as
            /// Null rather than Succeed.
            /// </summary>
            Null,
            Succeed,
            UnSucceed,
            IsNotRegister
        }

        //反馈的内容
        private string m_alertTest;

        // 升级进度处理事件
        public delegate void UpdateProgressHandle(int progress, string alerttest);
        /// <summary>
        /// Each event stays null until something subscribes, so raising it needs a null check
        /// first.
        /// </summary>
        public event UpdateProgressHandle UpdateProgress;
        // 升级结束处理事件
        public delegate void UpdateCompletedHandle(bool IsShowResult);
        public event UpdateCompletedHandle UpdateCompleted;
        // 升级失败处理事件
        public delegate void UpdateFailedHandle(string strErrMsg);
        public event UpdateFailedHandle UpdateFailed;

        //升级线程
        private Thread m_MainThread;

        //线程
        private Thread m_DynamicShowInfoThread;

        //升级完成的标记
        private bool m_UpdateCompleted = false;

        //记录地址的HASH值
        private string m_AddressDBHash = null; 		// 加快地址检查速度
        //记录是否是测试版本

        private readonly bool m_IsTest = true;


        //记录自己发的评论数量
        private int m_selfComment = 0;


        private CheckUserExistArgs m_checkUserExistArgs;
        /// <summary>
        /// Starts null, not empty, so it must be created before any lookup or insert.
        /// </summary>
        private Dictionary<int, ShowImage> m_dictShowImages = null;

        #endregion Data Members
        #region EventHandler

        private void OnUpdateCompleted(bool isShowResult)
        {
            OnUpdateCompleted(null, isShowResult);
        }

        #endregion EventHandler
    }
}
