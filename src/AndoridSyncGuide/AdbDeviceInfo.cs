namespace AndoridSyncGuide
{
    /// <summary>
    /// One entry of the adb device list.
    /// </summary>
    internal class AdbDeviceInfo
    {
        #region "属性"

        /// <summary>
        /// 获取设备类型
        /// </summary>
        public AdbDeviceType DeviceType
        {
            get { return this._deviceType; }
        }

        /// <summary>
        /// 获取设备的序列号
        /// </summary>
        public string SerialNo
        {
            get { return this._serialNo; }

        }

        #endregion

        #region "字段"

        /// <summary>
        /// 设备类型
        /// </summary>
        private AdbDeviceType _deviceType;

        /// <summary>
        /// 序列号
        /// </summary>
        private string _serialNo;
        #endregion

        #region "构造函数"

        /// <summary>
        /// 初始化设备
        /// </summary>
        /// <param name="type">设备类型</param>
        /// <param name="sn">序列号</param>
        public AdbDeviceInfo(AdbDeviceType type, string sn)
        {
            _deviceType = type;
            _serialNo = sn;
        }

        #endregion
    }
}
