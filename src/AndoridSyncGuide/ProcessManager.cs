/*
 * Process manager bound to one AndroidDevice and created only through its private constructor;
 * Dispose does nothing.
 */
using System;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 进程管理类
    /// </summary>
    public class ProcessManager : IProcessManager, IDisposable
    {
        private static ProcessManager manager = null;

        private AndroidDevice device = null;

        private ProcessManager(AndroidDevice device)
        {
            this.device = device;
        }
        #region IDisposable 成员

        /// <summary>
        /// 释放对象
        /// </summary>
        public void Dispose()
        {
        }

       
        #endregion
    }


}
