/*
 * Exports the phone's calendars as one sync item under AndroidSyncBase. Export gets the CalendarDB
 * instance for the device interface, downloads the database, loads the calendars into the list
 * exposed as AllCalendarEntity, turns each event into one text line and writes them through the
 * base class; any exception goes to Completed instead of escaping.
 */
using System;
using System.Collections.Generic;
using AndoridSyncGuide.Properties;
using System.ComponentModel;

namespace AndoridSyncGuide.Calendar
{
    public class CalendarSync : AndroidSyncBase
    {
        private AndroidInterface adb;
        private List<CalendarEntity> calendars;
        private CalendarDB m_DBInstance;
        internal BackgroundWorker worker;
        Dictionary<int, CalendarEventEntity> omsEnventDic;
        private IChannel channel;
        //缓存文件路径：load阶段存放数据的文件
        private string tmpFolderPath = string.Empty;
        private bool loadCompleted = false;
        private bool isUnLoad = false;

        #region 外部调用
        /// <summary>
        /// 所有日历对象的列表
        /// </summary>
        public List<CalendarEntity> AllCalendarEntity { get { return calendars; } }

       #endregion

        #region 内部调用

        internal bool LoadCompleted { set { loadCompleted = value; } }
        internal bool IsUnLoad { set { isUnLoad = value; } }

        #endregion

        #region 构造函数
        public CalendarSync(AndroidDeviceHelper androidHelper, AndroidInterface adb, String tmpFolder, string SyncName)
            : base(androidHelper, adb, tmpFolder, SyncName)
        {
            this.adb = adb;
            this.tmpFolderPath = tmpFolder;
            // Starts empty so AllCalendarEntity is non-null before Export replaces it with the
            // loaded list.
            calendars = new List<CalendarEntity>();
            omsEnventDic = new Dictionary<int, CalendarEventEntity>();
        }
        #endregion

        /// <summary>
        /// Pulls the phone's calendar database through CalendarDB and writes Calendar.dat, one
        /// event a line, the events of each calendar in the order they start.
        /// </summary>
        public override bool Export()
        {
            try
            {
                m_DBInstance = CalendarDB.GetInstance(adb);
                m_DBInstance.DownFile();
                calendars = m_DBInstance.LoadCalendars();
                List<string> lines = new List<string>();
                foreach (CalendarEntity calendar in calendars)
                {
                    foreach (CalendarEventEntity item in calendar.Events) lines.Add(item.ToString());
                }
                // Set before the file is written, so it stays true even if WriteLines then throws.
                loadCompleted = true;
                // Progress is reported once, with done equal to total; with no events both are 0.
                ReportProgress(lines.Count, lines.Count);
                WriteLines("Calendar.dat", lines);
                return Completed(null);
            }
            catch (Exception e)
            {
                // Both paths return whatever Completed returns.
                return Completed(e);
            }
        }
    }
}
