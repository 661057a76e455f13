/*
 * Rebuilds database rows for news pages already stored on the connected device. InsertOldNews
 * walks two folder levels under StaticCheckClass.iPhoneNewsPath and reads each .html file's title
 * and time from its name. It records each page through StaticCheckClass.rssDb, and both the device
 * handle and the database come from that shared static state.
 */
namespace CalsaDex.Functions.RssNews.RssUtility
{
    using PriviZo.Support.RTClient;
    using System;
    using System.Windows.Forms;
    using PriviZo.Windows.Forms;

    /// <summary>
    /// 取得过往的新闻
    /// </summary>
    public class OldNewsManage
    {
        public OldNewsManage()
        {
        }

        /// <summary>
        /// 将过往的新闻插入到数据库
        /// </summary>
        public bool InsertOldNews()
        {
            // Returns false without doing anything when no device is set or its VersionNumber is
            // below 200; otherwise it returns true after every folder is walked.
            if (StaticCheckClass.ndMobile != null && StaticCheckClass.ndMobile.VersionNumber >= 200)
            {
                string[] fatherDirs = StaticCheckClass.ndMobile.GetDirectories(StaticCheckClass.iPhoneNewsPath);
                foreach (string fatherDir in fatherDirs)
                {
                    string[] dirs = StaticCheckClass.ndMobile.GetDirectories(StaticCheckClass.iPhoneNewsPath + fatherDir+"/");
                    foreach (string dir in dirs)
                    {
                        string[] Files = StaticCheckClass.ndMobile.GetFiles(StaticCheckClass.iPhoneNewsPath+fatherDir+"/" + dir + "/");
                        foreach (string fileName in Files)
                        {
                            if (fileName.EndsWith(".html"))
                            {
                                // Names are expected as title(time).html. The title is everything
                                // before the last '('. The text between the last '(' and the last
                                // ')' has underscores turned into colons, so
                                // 'Headline(12_30_00).html' gives 'Headline' and parses
                                // '12:30:00'. A name without '(' makes Substring throw, and
                                // unparsable text makes DateTime.Parse throw; nothing here catches
                                // either, so the walk stops.
                                string title = fileName.Substring(0, fileName.LastIndexOf('('));
                                DateTime pubDate = DateTime.Parse( fileName.Substring(fileName.LastIndexOf('(') + 1, fileName.LastIndexOf(')') - fileName.LastIndexOf('(')-1).Replace('_',':'));
                                long length = StaticCheckClass.ndMobile.FileSize(StaticCheckClass.iPhoneNewsPath + fatherDir + "/" + dir + "/" + fileName);
                                // The stored path is relative to iPhoneNewsPath. The inner and
                                // outer folder names go in as separate fields, and the file size
                                // is cast to int.
                                StaticCheckClass.rssDb.InsertRss(title, "", fatherDir + "/" + dir + "/" + fileName, pubDate, dir, fatherDir, (int)length, "");
                            }
                        }
                    }
                }
                return true;
            }
            return false;

        }
    }
}
