/*
 * Holds state for updating theme store base data between a PC-side url and a phone-side folder and
 * config file: a version for each side, a background worker, a running flag and a lock-guarded
 * single instance.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;

using PriviZo;
using PriviZo.Functions.Theme;

namespace PriviZo.Functions.Theme
{
	/// <summary>
	///     自动更新主题商店基础数据
	/// </summary>
	public class UpdatePandaSpace
	{        
        #region 常量       
        //主题商店文件夹——pc端url
        private readonly string pandaSpaceUrl;     
        //主题商店文件夹——手机端
        private readonly string pandaSpaceFolderOnPhone;
        //主题商店配置文件——手机端
        private readonly string pandaSpaceInfoFileOnPhone;
        #endregion
    
        /// <summary>
        /// Phone-side version; null until assigned, like the web-side one below.
        /// </summary>
        private Version pandaSpaceVersionOnPhone;
        private Version pandaSpaceVersionOnWeb;

        private BackgroundWorker checkUpateWorker;

        private bool isRunning;

        //标志等待子线程检查版本执行完成
        private bool checkForUpdatingFinished = false;

		#region 单例模式
		/// <summary>
		/// Shared single instance, null until first created.
		/// </summary>
		private static UpdatePandaSpace instance = null;
		/// <summary>
		/// Static readonly, so every thread locks this same object.
		/// </summary>
		private static readonly object locker = new object();
        #endregion
	}
}
