/*
 * Holds a device's serial number and the screen values of a capture: bits per pixel, size, width
 * and height, all starting at 0. The last error starts as Success.
 */
using System.Net.Sockets;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 屏幕截图
    /// </summary>
    internal class Screenshot
    {
        #region "属性"

        internal ErrorCode LastError
        { get { return lastError; } }
            
        #endregion

        #region "构造函数"

        internal Screenshot(string serialNumber)
        {
            this.serialNumber = serialNumber;
        }
        #endregion

        #region "字段"

        private string serialNumber;

        //屏幕带宽
        private int bpp = 0;

        //屏幕大小
        private int size = 0;

        //屏幕宽度
        private int width = 0;

        //屏幕高度
        private int height = 0;

        //错误代码
        private ErrorCode lastError = ErrorCode.Success;

        #endregion
    }
}
