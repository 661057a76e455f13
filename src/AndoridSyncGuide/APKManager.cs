/*
 * Package manager bound to one AndroidDevice and built only through its private constructor;
 * Dispose releases nothing.
 */
using System;


namespace AndoridSyncGuide
{
    /// <summary>
    /// 程序包管理
    /// </summary>
    public class APKManager : IAPKManager, IDisposable
    {
        private static APKManager manager = null;

        private AndroidDevice device = null;


        private APKManager(AndroidDevice device)
        {
            this.device = device;
        }

        public void Dispose()
        {

        }
    }
}
