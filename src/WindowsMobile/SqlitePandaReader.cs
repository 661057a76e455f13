/*
 * Moves reading history between the Panda Reader database on the device and ReaderHistoryItem
 * objects. Both directions first copy the device file to the local temp folder, replacing any old
 * copy, and open that copy with SQLite. GetHistory reads ReadHistory rows into items. AddHistory
 * inserts rows into the local copy and then replaces the device file with it. Bookmarks live in
 * one text column: GetBookMark parses it, and BookMarkToString writes the same CRLF-ended record
 * form. Line breaks inside text are stored as the sequence \t\n\r\t so each record stays on one
 * line.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Data.SQLite;
using System.Collections.Specialized;

namespace WindowsMobile
{
    public class SqlitePandaReader
    {
        public static List<ReaderHistoryItem> GetHistory()
        {
            //获取Panda Reader的阅读历史

            List<ReaderHistoryItem> HistoryList = new List<ReaderHistoryItem>();

            string path = "\\Application Data\\Panda Reader\\PandaReader.dat";                      //阅读历史的路径

            if (FileDevice.Exists(path))
            {

                // Local working copy in the temp folder, named after the device file. Any copy
                // left from an earlier run is deleted first, so the device file is copied onto a
                // fresh path.
                string strUSBReaderPath = Path.GetTempPath() + Path.GetFileName(path);

                if (File.Exists(strUSBReaderPath))
                {
                    File.Delete(strUSBReaderPath);
                }
                FileHelper fileHelper = new FileHelper();
                bool copyResult = fileHelper.CopyFromDevice(path, strUSBReaderPath);

                if (copyResult)
                {
                    //把PandaReader.dat里的阅读历史转移到HistoryList中
                    try
                    {
                        string strConn = string.Format("Data Source={0};", strUSBReaderPath);
                        SQLiteConnection conn = SQLiteClass.GetSQLiteConnection(strConn);

                        string strError = string.Empty;
                        System.Data.DataTable dt = SQLiteClass.ExecuteSQL("Select * from ReadHistory", conn, ref strError);

                        conn.Close();
                        if (dt != null && dt.Rows.Count > 0)
                        {
                            foreach (System.Data.DataRow dr in dt.Rows)
                            {
                                ReaderHistoryItem item = new ReaderHistoryItem();
                                item.FileFullPath = dr["FileName"].ToString();

                                item.Offset = (Convert.ToInt32(dr["OffSet"]));                       //阅读的位置

                                item.Chapter = (Convert.ToInt32(dr["ChapterIndex"]));                      //阅读的章节

                                item.DateTime = (Convert.ToDateTime(dr["LastReadTime"]));                       //阅读的日期

                                // BookMark holds every mark in one text column, and MarkCount
                                // gives how many records it has, a leading comment record
                                // included. GetBookMark fills item.Comment and item.bookMarkList
                                // from these two values.
                                GetBookMark(item, dr["BookMark"].ToString(), Convert.ToInt32(dr["MarkCount"]));                     //阅读的书签

                                HistoryList.Add(item);
                            }
                        }
                    }
                    catch
                    {
                    }
                }
            }
            // Exceptions while reading are swallowed, so the list holds whatever rows were
            // converted before a failure. It is empty when the device file is missing or the copy
            // fails.
            return HistoryList;
        }

        /// <summary>
        /// Inserts rows into a local copy of the database. It then deletes the device file and
        /// copies the local copy back in its place. When that fails, every item is listed as
        /// failed.
        /// </summary>
        public static StringCollection AddHistory(List<ReaderHistoryItem> addList)
        {
            //把Windows端的阅读历史转化到Panda Reader中。

            StringCollection failedList = new StringCollection();                                      //失败转换的阅读历史
            string path = "\\Application Data\\Panda Reader\\PandaReader.dat";

            if (FileDevice.Exists(path))
            {
                string strUSBReaderPath = Path.GetTempPath() + Path.GetFileName(path);                //把Panda Reader的阅读历史数据库保存到Windows上

                if (File.Exists(strUSBReaderPath))
                {
                    File.Delete(strUSBReaderPath);
                }
                FileHelper fileHelper = new FileHelper();
                bool copyResult = fileHelper.CopyFromDevice(path, strUSBReaderPath);
                if (copyResult)
                {
                    try
                    {
                        // Keeps an unmodified copy beside the working file so the device file can
                        // be rebuilt if copying the edited database back fails.
                        File.Copy(strUSBReaderPath, strUSBReaderPath + ".bak", true);
                        string strConn = string.Format("Data Source={0};", strUSBReaderPath);

                        SQLiteConnection conn = SQLiteClass.GetSQLiteConnection(strConn);

                        foreach (ReaderHistoryItem item in addList)
                        {
                            string strBookMarks = BookMarkToString(item);
                            // Text values pass through EscapeSql and sit in single quotes.
                            // MarkCount adds one for a non-empty Comment, because BookMarkToString
                            // writes the comment as its own first record and GetBookMark subtracts
                            // it again on read. Times are stored as yyyy-MM-dd HH:mm:ss.
                            string strSql = string.Format("insert into ReadHistory(FileName, ChapterIndex, Offset, MarkCount,BookMark,IsDelFromReadHistory,LastReadTime) values ('{0}', {1}, {2}, {3},'{4}',0,'{5}')", EscapeSql(item.FileFullPath),
                            item.Chapter,
                            item.Offset,
                            item.bookMarkList.Count + (string.IsNullOrEmpty(item.Comment) ? 0 : 1),
                             EscapeSql(strBookMarks),
                            item.DateTime.ToString("yyyy-MM-dd HH:mm:ss"));
                            string strError = string.Empty;
                            SQLiteClass.ExecuteNoneQuery(strSql, conn);
                        }


                        conn.Close();

                        // The device file is deleted only after every insert has succeeded, so an
                        // insert that throws leaves the device database as it was.
                        if (FileDevice.Exists(path))
                        {
                            FileDevice.Delete(path);
                        }

                        if (!fileHelper.CopyToDevice(strUSBReaderPath, path))
                        {
                            // The device's file is gone: put back the copy taken before the inserts.
                            fileHelper.CopyToDevice(strUSBReaderPath + ".bak", path);
                            throw new IOException(path);
                        }
                    }
                    catch
                    {
                        // A failure anywhere from the backup to the copy-back marks every
                        // requested item as failed, even rows already inserted into the local
                        // copy.
                        foreach (ReaderHistoryItem item in addList)
                        {
                            failedList.Add(item.FileFullPath);
                        }
                    }
                }
            }


            return failedList;
        }

        /// <summary>
        /// Doubles single quotes so the value fits in a single-quoted SQL literal: O'Neil becomes
        /// O''Neil. Null is returned unchanged.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return value == null ? value : value.Replace("'", "''");
        }


        public static void GetBookMark(ReaderHistoryItem item, string strBookMarks, int markCount)
        {

            //获取Panda Reader阅读历史中的书签

            string strMarks = strBookMarks;
            // A leading comment record starts with this six-character marker, spelled either with
            // zeros or with capital O's. Its text runs to the first CRLF.
            if (strMarks.StartsWith("0X0 0 ") || strMarks.StartsWith("OXO 0 "))
            {

                int i = 0;

                int iEnter = strMarks.IndexOf("\r\n", 0);
                i = iEnter;
                // Takes the text between the six-character marker and the first CRLF. Everything
                // after that CRLF is kept as the bookmark records.
                item.Comment = strMarks.Substring(6, i - 6);

                item.Comment = item.Comment.Replace("\t\n\r\t", "\r\n");
                int markLen = strMarks.Length;
                strMarks = strMarks.Substring(iEnter + 2, markLen - iEnter - 2);

                // The comment record is counted in markCount, so one is taken off before the
                // bookmark records are parsed.
                markCount--;
                if (item.bookMarkList.Count == 0 && item.Chapter == -2)
                {
                    //如果没有书签，而且阅读历史中不包含最近一次的阅读记录，直接返回不需要读取Panda Reader添加的阅读位置书签
                    return;
                }
            }
            // sumLen is the read position in strMarks. Each pass consumes one record of the form
            // chapter offset name or offset name, ended by CRLF.
            int sumLen = 0;
            for (int i = 0; i < markCount; i++)
            {
                string spos = string.Empty;
                string strMarkName = string.Empty;
                string chapterIndex = string.Empty;

                int offset = strMarks.IndexOf(" ", sumLen);
                if (offset >= 0)
                {
                    spos = strMarks.Substring(sumLen, offset - sumLen);
                    sumLen = offset + 1;
                }
                // Decides whether the record has a chapter: the second token counts as the offset
                // only if every character is a digit. For 3 120 Intro, chapter is 3 and offset
                // 120. For 120 My note, My is not digits, so offset is 120, chapter is -1 and the
                // name starts at My.
                offset = strMarks.IndexOf(" ", sumLen);
                if (offset >= 0)
                {
                    chapterIndex = spos;

                    spos = strMarks.Substring(sumLen, offset - sumLen);
                    char[] szChars = spos.ToCharArray();
                    bool bDigital = true;
                    for (int j = 0; j < szChars.Length; j++)
                    {
                        if (szChars[j] < '0' || szChars[j] > '9')
                        {
                            bDigital = false;
                            break;
                        }
                    }
                    if (bDigital)
                    {
                        sumLen = offset + 1;
                    }
                    else
                    {
                        spos = chapterIndex;
                        chapterIndex = "-1";
                    }
                }
                else
                {
                    chapterIndex = "-1";
                }
                // The name runs to the next CRLF, and the stored sequence inside it is turned back
                // into CRLF line breaks.
                offset = strMarks.IndexOf("\r\n", sumLen);
                if (offset >= 0)
                {
                    strMarkName = strMarks.Substring(sumLen, offset - sumLen);
                    strMarkName = strMarkName.Replace("\t\n\r\t", "\r\n");
                    sumLen = offset + 2;
                }
                // A record missing an offset or a name is skipped, but it still uses up one of the
                // markCount passes.
                if (spos.Length > 0 && strMarkName.Length > 0)
                {
                    BookMark bm = new BookMark();
                    bm.Chapter = Convert.ToInt32(chapterIndex);
                    bm.Offset = Convert.ToInt32(spos);
                    bm.MarkName = strMarkName;
                    item.bookMarkList.Add(bm);
                }
            }
        }

        public static string BookMarkToString(ReaderHistoryItem item)
        {
            //把Windows端的阅读历史转化到Panda Reader中。

            StringBuilder strMark = new StringBuilder();
            // A non-empty comment is written first, after the marker GetBookMark looks for, with
            // its CRLFs encoded so it stays on one line.
            if (string.IsNullOrEmpty(item.Comment) == false)
            {
                string comment = string.Empty;
                string strComment = item.Comment;
                strComment = strComment.Replace("\r\n", "\t\n\r\t");
                comment = string.Format("0X0 0 {0}\r\n", strComment);

                strMark.Append(comment);
            }
            // Every mark is written with a chapter, so each record produced here parses in the
            // three-token form.
            for (int i = 0; i < item.bookMarkList.Count; i++)
            {
                string tempMarks = string.Empty;
                string strMarkName = item.bookMarkList[i].MarkName;
                strMarkName = strMarkName.Replace("\r\n", "\t\n\r\t");
                // For the mark with this special name, the history item's own Chapter and Offset
                // are written instead of the values stored on the mark.
                if (strMarkName == "上次阅读")
                {
                    tempMarks = string.Format("{0} {1} {2}\r\n", item.Chapter, item.Offset, strMarkName);
                }
                else
                {
                    tempMarks = string.Format("{0} {1} {2}\r\n", item.bookMarkList[i].Chapter, item.bookMarkList[i].Offset, strMarkName);
                }
                strMark.Append(tempMarks);
            }
            return strMark.ToString();
        }

    }
}
