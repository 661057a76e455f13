/*
 * Defines the event-argument objects passed between the device layer and its listeners. They cover
 * connection notices with a mode and a message, disconnect details with version, IP, code and
 * model, and progress reports holding byte counts plus a cancel flag. They also cover completion
 * results with paths, an error message and a result code. Most values are set through constructors
 * and exposed read-only, while progress sizes, message, cancel and result code stay writable.
 */
using System;

namespace PriviZo.Mobile.iPhone
{
    #region NotificationMessage
    /// <summary>
    /// Connect mode and message are fixed at construction; Code and Parameter can be set only
    /// inside this assembly and default to None and null.
    /// </summary>
    public class NotificationMessage : EventArgs
    {
        private ConnectMode m_ConnectMode;
        private ConnectNotificationMessage m_msg;

        public NotificationMessage(ConnectMode connectMode, ConnectNotificationMessage connectNotification)
        {
            m_ConnectMode = connectMode;
            m_msg = connectNotification;
        }

        public ConnectMode ConnectMode
        {
            get { return m_ConnectMode; }
        }

        public ConnectNotificationMessage Message
        {
            get { return m_msg; }
        }

        public NotificationCode Code { get; internal set; }

        public string Parameter { get; internal set; }
    }

    public enum NotificationCode
    {
        None,
        WIFI_CONNECTED,
        WIFI_DISCONNECTED
    }
    #endregion
    #region DisNotificationMessage
    /// <summary>
    /// The parameterless constructor leaves every field at its default, which is null strings and
    /// the default ConnectMode; the internal fields let assembly code fill them in afterwards.
    /// </summary>
    public class DisNotificationMessage 
    {
        internal string m_Version;
        internal string m_RemoteIP;
        internal ConnectMode m_ConnectMode;
        internal string m_DisCode;
        internal string m_DeviceModel;

        public DisNotificationMessage()
        {
            ;
        }
        public DisNotificationMessage(ConnectMode connectMode, string disMsgCode,string iPhoneVersion,string remoteIP,string deviceModel)
        {
            m_ConnectMode = connectMode;
            m_DisCode = disMsgCode;
            m_Version = iPhoneVersion;
            m_RemoteIP = remoteIP;
            m_DeviceModel = deviceModel;
        }

        public ConnectMode ConnectMode
        {
            get { return m_ConnectMode; }
        }
        /// <summary>
        /// 错误代码
        /// </summary>
        public string DisCode
        {
            get { return m_DisCode; }
        }
        public string iPhoneVersion
        {
            get { return m_Version; }
        }
        /// <summary>
        /// 设备型号
        /// </summary>
        public string DeviceModel
        {
            get { return m_DeviceModel; }
        }
        /// <summary>
        /// 对方IP
        /// </summary>
        public string RemoteIP
        {
            get { return m_RemoteIP; }
        }
    }
    #endregion
    #region //拷贝app
    public class StoryRuningProgressEventArgs : EventArgs
    {
        private bool m_cancel = false;
        /// <summary>
        /// Both sizes start at 0, so any percentage derived as CompleteSize * 100 / TotalSize must
        /// handle a TotalSize of 0; for example, 512 of 2048 gives 25.
        /// </summary>
        private long m_totalSize = 0;
        private long m_completeSize = 0;
        private string txt = null;

        public StoryRuningProgressEventArgs() { }

        public StoryRuningProgressEventArgs(long completeSize, long totalSize, string msg)
        {
            this.m_totalSize = totalSize;
            this.m_completeSize = completeSize;
            this.txt = msg;
        }

        //需要操作的 文件总长度
        public long TotalSize
        {
            get { return m_totalSize; }
            set { m_totalSize = value; }
        }
        //已操作的字节总长度
        public long CompleteSize
        {
            get { return m_completeSize; }
            set { m_completeSize = value; }
        }

        public string Message
        {
            set
            {
                txt = value;
            }

            get
            {
                return txt;
            }
        }
        /// <summary>
        /// Writable by handlers, but it only has an effect if the code that raised the event reads
        /// it back afterwards.
        /// </summary>
        public bool Cancel
        {
            get { return this.m_cancel; }
            set { this.m_cancel = value; }
        }
    }

    #endregion
    #region StoryCompetedEventArgs
    public class StoryCompletedEventArgs : EventArgs
    {
        private bool m_blnSuccess;
        #region 完成参数
        /// <summary>
        /// Chains to the five-argument constructor with ResultCode 0.
        /// </summary>
        public StoryCompletedEventArgs(bool success, string fileOnPhone, string fileOnPC,string LastErrMsg)
            :this(success,fileOnPhone,fileOnPC,LastErrMsg,0)
        { 
        }
        /// <summary>
        /// 完成参数,可以传递自定义场景来区分
        /// </summary>
        /// <param name="success">成败</param>
        /// <param name="fileOnPhone">手机端地址</param>
        /// <param name="fileOnPC">pc端地址</param>
        /// <param name="LastErrMsg">默认值</param>
        /// <param name="ResultCode"> 返回的结果集</param>
        public StoryCompletedEventArgs(bool success, string fileOnPhone, string fileOnPC, string LastErrMsg,int ResultCode)
        {
            m_blnSuccess = success;
            m_fileOnPhone = fileOnPhone;
            m_fileOnPC = fileOnPC;
            m_LastErrMsg = LastErrMsg;
            M_ResultCode = ResultCode;
        }
        #endregion
        /// <summary>
        /// Field initializers run before the constructor body, and both constructors end up
        /// assigning these fields, so the empty-string defaults are always overwritten; passing
        /// null yields null, not an empty string.
        /// </summary>
        private string m_fileOnPhone = "";
        private string m_fileOnPC = "";
        private string m_LastErrMsg = "";
        private int M_ResultCode = 0;

        public bool Success { get { return m_blnSuccess; } }

        public string fileOnPhone
        {
            get { return m_fileOnPhone; }
        }
        public string fileOnPC
        {
            get { return m_fileOnPC; }
        }
        /// <summary>
        /// 错误信息
        /// </summary>
        public string LastErrMsg
        {
            get { return m_LastErrMsg; }
        }
        /// <summary>
        /// 结果集
        /// </summary>
        public int ResultCode
        {
            get { return M_ResultCode; }
            // Settable after construction, so a handler can change the result code it was given.
            set { M_ResultCode = value; }
        }
    }
    #endregion
}
