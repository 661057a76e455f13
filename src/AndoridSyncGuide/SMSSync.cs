using AndoridSyncGuide.Properties;
using AndoridSyncGuide.SMS;
using System.Xml.Serialization;
using System.Windows.Forms;
using System;
using System.Collections.Generic;

namespace AndoridSyncGuide
{
    /// <summary>
    /// SMS rows: type 1 is inbox and anything else counts as sent; person 0 means a number not in
    /// contacts.
    /// </summary>
    internal class SMSSync : AndroidSyncBase
    {
//SMS表字段分别是 
//_id INTEGER PRIMARY KEY, 
//thread_id INTEGER, 
//address TEXT, 
//person INTEGER, 短信对象的ID，非0表示通讯录中的联系人，0表示陌生号码。也可以通过地址簿获取人名。
//date INTEGER, 
//protocol INTEGER,  
//read INTEGER DEFAULT 0, 是否已读，0表示未读，1表示已读
//status INTEGER DEFAULT -1, 
//type INTEGER,收件箱短信类型一直为1
//reply_path_present INTEGER, 
//subject TEXT, 
//body TEXT, 
//service_center TEXT，短信时间
//locked INTEGER DEFAULT 0"


//收件箱短信类型 type Integer 1 已发箱短信类型 type Integer 为非1

        private IChannel channel;
        /// <summary>
        /// Starts as success; only a failure clears it.
        /// </summary>
        private bool isSuccess = true;
        private bool isLoadCompleted = false;
        private string m_TempFolder = string.Empty;
        
        SmsInfoDictionary smsCollection = null;

        public SMSSync(AndroidDeviceHelper androidHelper, AndroidInterface adb, string tempFolder, string SyncName)
            : base(androidHelper, adb, tempFolder, SyncName)
        {
            m_TempFolder = tempFolder;
            smsCollection = new SmsInfoDictionary();
        }

        /// <summary>
        /// Asks the helper service for the sms table and writes SMS.dat, oldest first. A service
        /// that does not answer leaves the channel's LastException, which is the item's error.
        /// </summary>
        public override bool Export()
        {
            try
            {
                channel = m_android.ChannelManager.CreateChannel(BusinessType.Sms);
                smsCollection = channel.QueryEntities<SmsInfoDictionary>("sms", SmsInfoDictionary.COLUMNS, null, "date");
                isLoadCompleted = smsCollection != null;
                if (!isLoadCompleted)
                {
                    isSuccess = false;
                    return Completed(channel.LastException);
                }
                List<SmsContext> all = new List<SmsContext>();
                foreach (OneNumberSmsInfo info in smsCollection.Values) all.AddRange(info.SmsContexts);
                all.Sort((a, b) => a.Date.CompareTo(b.Date));
                ReportProgress(all.Count, all.Count);
                WriteLines("SMS.dat", all.ConvertAll(sms => sms.ToString()));
                return Completed(null);
            }
            catch (Exception e)
            {
                isSuccess = false;
                return Completed(e);
            }
        }
    }
}
