/*
 * Record and argument types for the call-show feature: users, images, rules, black-book entries,
 * feelings, comment, message, update and feeling logs, auto-update counters, private-message
 * records, ADTask lists, bundle metadata and event argument objects. Most of the types are
 * [Serializable] records. Their private fields start at sentinels: -1 for unset numbers,
 * DateTime.MinValue or DateTime.Now for times, and empty strings for text. Their properties read
 * and write those fields directly, with one setter passing text through
 * RelaceEnterChar.ReplaceChar. The types share no state and need no call order: callers fill them
 * through constructors or setters and read them back. A binary formatter stores their private
 * fields by name, not the properties.
 */
using System;
using System.Collections.Generic;


using System.Drawing;
using System.Drawing.Imaging;




using System.Net.NetworkInformation;
using System.Security.Cryptography;
namespace PriviZo.Functions.CallShow
{
    /// <summary>
    /// Per-user record. The only constructor takes the phone number, card and phone serial strings,
    /// so every instance needs all three, and a null passed in replaces the empty default as is.
    /// Everything else keeps its initializer. RowID, Interval, Rank, Score and UpgradeScore start
    /// at -1 and every time starts at DateTime.MinValue. WifiFlag, PhotoFlag, GprsFlag and
    /// StrangePhotoFlag start true, while Chk and StrangeGprsflag start false.
    /// </summary>
    [Serializable]
    public class TUser
    {
        /// <summary>
        /// -1 means no row id has been assigned; every RowID field in this file starts at -1.
        /// </summary>
        private int rowid = -1;
        private string telno = "";
        private string cardsn = "";
        private string phonesn = "";
        /// <summary>
        /// DateTime is a value type and cannot be null, so DateTime.MinValue stands for a time
        /// never set; test against it, not against null.
        /// </summary>
        private DateTime downloadtm = DateTime.MinValue;
        private bool wififlag = true;
        private bool photoflag = true;
        private bool gprsflag = true;
        private int interval = -1;
        private string feeling = "";
        private DateTime feelingtm = DateTime.MinValue;
        private DateTime downloadmsgtm = DateTime.MinValue;
        private int rank = -1;
        private int score = -1;
        private int upgradescore = -1;
        private bool strangephotoflag = true;
        private DateTime updateselftm = DateTime.MinValue;



        private bool chk = false;
        private bool strangegprsflag = false;

        public DateTime UpdateSelfTime
        {
            get { return updateselftm; }
            set { updateselftm = value; }
        }

        public bool StrangePhotoFlag
        {
            get { return strangephotoflag; }
            set { strangephotoflag = value; }
        }
        public bool StrangeGprsflag
        {
            get { return strangegprsflag; }
            set { strangegprsflag = value; }
        }
        public int UpgradeScore
        {
            get { return upgradescore; }
            set { upgradescore = value; }
        }
        public int Score
        {
            get { return score; }
            set { score = value; }
        }
        public int Rank
        {
            get { return rank; }
            set { rank = value; }
        }
        public DateTime DownloadMsgTime
        {
            get { return downloadmsgtm; }
            set { downloadmsgtm = value; }
        }
        public DateTime FeelingTime
        {
            get { return feelingtm; }
            set { feelingtm = value; }
        }
        public string Feeling
        {
            get { return feeling; }
            set { feeling = value; }
        }
        public int Interval
        {
            get { return interval; }
            set { interval = value; }
        }
        public bool GprsFlag
        {
            get { return gprsflag; }
            set { gprsflag = value; }
        }
        public bool PhotoFlag
        {
            get { return photoflag; }
            set { photoflag = value; }
        }
        public bool WifiFlag
        {
            get { return wififlag; }
            set { wififlag = value; }
        }
        public DateTime DownloadTime
        {
            get { return downloadtm; }
            set { downloadtm = value; }
        }
        public bool Chk
        {
            get { return chk; }
            set { chk = value; }
        }
        public string PhoneSn
        {
            get { return phonesn; }
            set { phonesn = value; }
        }
        public string Cardsn
        {
            get { return cardsn; }
            set { cardsn = value; }
        }
        public string TelNo
        {
            get { return telno; }
            set { telno = value; }
        }
        public int RowID
        {
            get { return rowid; }
            set { rowid = value; }
        }

        public TUser(string telno, string cardsn, string phonesn)
        {
            this.telno = telno;
            this.cardsn = cardsn;
            this.phonesn = phonesn;
        }
    }

    /// <summary>
    /// Image record whose constructor takes only the phone number and image id. The name and
    /// feeling start empty, SettingTime starts at DateTime.MinValue, CommentNum and FeelingNum
    /// start at -1, IsToAddress starts false and Data starts null.
    /// </summary>
    [Serializable]
    public class TImage
    {
        private int rowid = -1;
        private string telno = "";
        private int imageId = -1;
        //显示的名称
        private string imageName = "";
        private bool istoAddress = false;
        private DateTime setTime = DateTime.MinValue;
        /// <summary>
        /// Holds a reference to a disposable System.Drawing.Image that this record never disposes,
        /// so whoever supplies the picture decides when it is released. Because the class is
        /// [Serializable], a formatter includes this field with the others.
        /// </summary>
        private Image data = null;
        private string feeling = "";
        /// <summary>
        /// -1 marks a count not yet known, which keeps a real count of 0 distinguishable from an
        /// unset one.
        /// </summary>
        private int commentNum = -1;
        private int feelingNum = -1;

        public int FeelingNum
        {
            get { return feelingNum; }
            set { feelingNum = value; }
        }
        public int CommentNum
        {
            get { return commentNum; }
            set { commentNum = value; }
        }
        public string Feeling
        {
            get { return feeling; }
            set { feeling = value; }
        }
        public DateTime SettingTime
        {
            get { return setTime; }
            set { setTime = value; }
        }
        public Image Data
        {
            get { return data; }
            set { data = value; }
        }
        public bool IsToAddress
        {
            get { return istoAddress; }
            set { istoAddress = value; }
        }
        public string ImageName
        {
            get { return imageName; }
            set { imageName = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public string TelNo
        {
            get { return telno; }
            set { telno = value; }
        }
        public int RowID
        {
            get { return rowid; }
            set { rowid = value; }
        }


        public TImage(string telNo, int imageID)
        {
            telno = telNo;
            imageId = imageID;
        }

    }

    /// <summary>
    /// Declares no constructor, so only the implicit parameterless one exists and every value is
    /// filled through setters. Numbers start at -1 and strings start empty. It has the same fields
    /// as TBlackBook plus BlackValue.
    /// </summary>
    [Serializable]
    public class TRule
    {
        private int rowId = -1;
        private string telNo = "";
        private int imageId = -1;
        private int flag = -1;
        private string flagValue = "";
        private string blackValue = "";

        public string BlackValue
        {
            get { return blackValue; }
            set { blackValue = value; }
        }


        public string FlagValue
        {
            get { return flagValue; }
            set { flagValue = value; }
        }
        public int Flag
        {
            get { return flag; }
            set { flag = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }



    }

    /// <summary>
    /// Same five fields and defaults as TRule without BlackValue. The two types are not related by
    /// inheritance, so moving data between them means copying property by property.
    /// </summary>
    [Serializable]
    public class TBlackBook
    {
        private int rowId = -1;
        private string telNo = "";
        private int imageId = -1;
        private int flag = -1;
        private string flagValue = "";

        public string FlagValue
        {
            get { return flagValue; }
            set { flagValue = value; }
        }
        public int Flag
        {
            get { return flag; }
            set { flag = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }

    }


    /// <summary>
    /// Declares no constructor, so values arrive only through setters. DownloadTime defaults to
    /// DateTime.MinValue here, unlike TMessageLog, TUpdateTask and TUpdateLog, whose download times
    /// default to the moment of construction.
    /// </summary>
    [Serializable]
    public class TFeeling
    {
        private int rowId = -1;
        private string telNo = "";
        // 从文件读数据，可以为string.Empty
        private string friendTelNo = "";
        private int imageId = -1;
        private DateTime downloadtm = DateTime.MinValue;
        private string content = "";//需要转换
        public string Content
        {
            get { return content; }
            set { content = value; }
        }

        public DateTime DownloadTime
        {
            get { return downloadtm; }
            set { downloadtm = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public string FriendTelNo
        {
            get { return friendTelNo; }
            set { friendTelNo = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }

    }

    /// <summary>
    /// Offers a full constructor and an empty one. The empty one leaves ids at -1, CommentTime at
    /// DateTime.MinValue and strings empty. RowID is not a constructor parameter, so it stays -1
    /// until set.
    /// </summary>
    [Serializable]
    public class TCommentLog
    {
        private int rowId = -1;
        private string telNo = "";
        private int imageId = -1;
        private DateTime commentTime = DateTime.MinValue;
        private string friendTelNo = "";
        private string comment = "";
        /// <summary>
        /// Stays -1 until a server id is known; the full constructor overwrites it with whatever
        /// the caller passes, including -1.
        /// </summary>
        private int serverid = -1;
        public TCommentLog(string telNo, int imageId, DateTime commentTime, string friendTelNo, string comment, int serverid)
        {
            this.telNo = telNo;
            this.imageId = imageId;
            this.commentTime = commentTime;
            this.friendTelNo = friendTelNo;
            this.comment = comment;
            this.serverid = serverid;

        }
        public TCommentLog() { }

        public int Serverid
        {
            get { return serverid; }
            set { serverid = value; }
        }
        public string Comment
        {
            get { return comment; }
            set { comment = value; }
        }
        public string FriendTelNo
        {
            get { return friendTelNo; }
            set { friendTelNo = value; }
        }
        public DateTime CommentTime
        {
            get { return commentTime; }
            set { commentTime = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }

    }
    /// <summary>
    /// The DateTime.Now initializer runs on every construction, so an instance built with the
    /// parameterless constructor carries its creation time rather than DateTime.MinValue. The full
    /// constructor replaces that value with the one passed in.
    /// </summary>
    [Serializable]
    public class TMessageLog
    {
        private int rowId = -1;
        private string telNo = "";
        private DateTime downloadTime = DateTime.Now;
        private int imageId = -1;
        private int msgType = -1;
        private string friendTelNo = "";
        private int serverid = -1;
        private string content = "";

        public TMessageLog(string telNo, DateTime downloadTime, int imageId, int msgType, string friendTelNo, string content, int serverid)
        {
            this.telNo = telNo;
            this.downloadTime = downloadTime;
            this.imageId = imageId;
            this.msgType = msgType;
            this.friendTelNo = friendTelNo;
            this.content = content;
            this.serverid = serverid;
        }

        public TMessageLog() { }
        public int Serverid
        {
            get { return serverid; }
            set { serverid = value; }
        }
        public string Content
        {
            get { return content; }
            set { content = value; }
        }
        public string FriendTelNo
        {
            get { return friendTelNo; }
            set { friendTelNo = value; }
        }
        public int MessageType
        {
            get { return msgType; }
            set { msgType = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public DateTime DownloadTime
        {
            get { return downloadTime; }
            set { downloadTime = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }
    }


    /// <summary>
    /// The full constructor sets everything except the hash value and RowID, which keep an empty
    /// string and -1 until set through HashValue and RowID.
    /// </summary>
    [Serializable]
    public class TUpdateTask
    {
        private int rowId = -1;
        private string telNo = "";
        private DateTime downloadTime = DateTime.Now;
        private int imageId = -1;
        private string friendTelNo = "";
        private string hashvalue = "";
        private int recordid = -1;
        /// <summary>
        /// Has no initializer, so it holds the UpdateTaskState value 0 until the constructor or
        /// DownloadState sets it.
        /// </summary>
        private UpdateTaskState state;
        /// <summary>
        /// Starts at 0 because it has no initializer, unlike the -1 used by the other ints in this
        /// class.
        /// </summary>
        private int tryNum;

        public TUpdateTask(string telNo, DateTime downloadTime, int imageId, int recordid, string friendTelNo, UpdateTaskState state, int tryNum)
        {
            this.telNo = telNo;
            this.downloadTime = downloadTime;
            this.imageId = imageId;
            this.recordid = recordid;
            this.friendTelNo = friendTelNo;
            this.state = state;
            this.tryNum = tryNum;
        }
        public TUpdateTask() { }
        public int RecordId
        {
            get { return recordid; }
            set { recordid = value; }
        }

        public string HashValue
        {
            get { return hashvalue; }
            set { hashvalue = value; }
        }
        public int TryNum
        {
            get { return tryNum; }
            set { tryNum = value; }
        }
        public UpdateTaskState DownloadState
        {
            get { return state; }
            set { state = value; }
        }

        public string FriendTelNo
        {
            get { return friendTelNo; }
            set { friendTelNo = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public DateTime DownloadTime
        {
            get { return downloadTime; }
            set { downloadTime = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }
    }
    /// <summary>
    /// Same shape as TUpdateTask, with comment and feeling counts in place of state and try count.
    /// The constructor takes no hash value, so HashValue stays empty until set.
    /// </summary>
    [Serializable]
    public class TUpdateLog
    {

        private int rowId = -1;
        private string telNo = "";
        private DateTime downloadTime = DateTime.Now;
        private int imageId = -1;
        private string friendTelNo = "";
        private string hashvalue = "";
        private int commentnum = -1;
        private int feelingnum = -1;
        /// <summary>
        /// Starts at -2, unlike TUpdateTask's record id and the other ints here, which start at -1.
        /// A check for -1 therefore does not match a TUpdateLog built with the parameterless
        /// constructor.
        /// </summary>
        private int recordid = -2;

        public TUpdateLog(string telNo, DateTime downloadTime, int imageId, string friendTelNo, int commentnum, int feelingnum, int recordid)
        {
            this.telNo = telNo;
            this.downloadTime = downloadTime;
            this.imageId = imageId;
            this.friendTelNo = friendTelNo;
            this.commentnum = commentnum;
            this.feelingnum = feelingnum;
            this.recordid = recordid;
        }
        public TUpdateLog() { }

        public int RecordId
        {
            get { return recordid; }
            set { recordid = value; }
        }
        public int FeelingNum
        {
            get { return feelingnum; }
            set { feelingnum = value; }
        }
        public int CommentNum
        {
            get { return commentnum; }
            set { commentnum = value; }
        }
        public string HashValue
        {
            get { return hashvalue; }
            set { hashvalue = value; }
        }

        public string FriendTelNo
        {
            get { return friendTelNo; }
            set { friendTelNo = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public DateTime DownloadTime
        {
            get { return downloadTime; }
            set { downloadTime = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }
    }

    /// <summary>
    /// Feeling entry with a server id. Unlike TMessageLog, its download time defaults to
    /// DateTime.MinValue, and the full constructor sets every field except RowID.
    /// </summary>
    [Serializable]
    public class TFeelingLog
    {
        private int rowId = -1;
        private string telNo = "";
        private int imageId = -1;
        private DateTime downloadtm = DateTime.MinValue;
        private string content = "";//需要转换
        private int serverid = -1;

        public TFeelingLog() { }

        public TFeelingLog(string telNo, int imageId, DateTime downloadtm, string content, int serverid)
        {
            this.telNo = telNo;
            this.imageId = imageId;
            this.downloadtm = downloadtm;

            this.content = content;
            this.serverid = serverid;
        }

        public int ServerId
        {
            get { return serverid; }
            set { serverid = value; }
        }
        public string Content
        {
            get { return content; }
            set { content = value; }
        }

        public DateTime DownloadTime
        {
            get { return downloadtm; }
            set { downloadtm = value; }
        }
        public int ImageID
        {
            get { return imageId; }
            set { imageId = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
        public int RowID
        {
            get { return rowId; }
            set { rowId = value; }
        }
    }

    /// <summary>
    /// Counters for one phone number. The one-argument constructor chains to the two-argument one
    /// with 0, so new TAutoUpdateMsg(t) gives SelfComment 0 while NewComment, NewFeeling and
    /// UpdateShow stay -1. A counter still at -1 has not been filled in.
    /// </summary>
    [Serializable]
    public class TAutoUpdateMsg
    {
        private string telNo = "";
        private int newComment = -1;
        private int newFeeling = -1;
        private int selfComment = -1;
        private int updateShow = -1;

        public TAutoUpdateMsg(string telNo) : this(telNo, 0) { }

        public TAutoUpdateMsg(string telNo, int selfComment)
        {
            this.telNo = telNo;
            this.selfComment = selfComment;
        }


        public int UpdateShow
        {
            get { return updateShow; }
            set { updateShow = value; }
        }
        public int SelfComment
        {
            get { return selfComment; }
            set { selfComment = value; }
        }
        public int NewFeeling
        {
            get { return newFeeling; }
            set { newFeeling = value; }
        }
        public int NewComment
        {
            get { return newComment; }
            set { newComment = value; }
        }

        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }
    }

    /// <summary>
    /// Has only the six-argument constructor, so no instance exists without all values, and that
    /// constructor always overwrites every field initializer. It has no RowID, unlike the other log
    /// records.
    /// </summary>
    [Serializable]
    public class TPmLog
    {
        private string telNo = "";
        private string friendTelNo = "";
        private string msgContent = "";
        private DateTime msgTime = DateTime.MinValue;
        private int msgFlag = -1;
        private int serverid = -1;

        public TPmLog(string telNo, string friendTelNo, string msgContent, DateTime msgTime, int msgFlag, int serverid)
        {
            this.telNo = telNo;
            this.friendTelNo = friendTelNo;
            this.msgContent = msgContent;
            this.msgTime = msgTime;
            this.msgFlag = msgFlag;
            this.serverid = serverid;
        }


        public int ServerId
        {
            get { return serverid; }
            set { serverid = value; }
        }


        public int MsgFlag
        {
            get { return msgFlag; }
            set { msgFlag = value; }
        }

        public DateTime MsgTime
        {
            get { return msgTime; }
            set { msgTime = value; }
        }
        public string MsgContent
        {
            get { return msgContent; }
            set { msgContent = value; }
        }


        public string FriendTelNo
        {
            get { return friendTelNo; }
            set { friendTelNo = value; }
        }
        public string TelNo
        {
            get { return telNo; }
            set { telNo = value; }
        }


    }

    #region AutoUpdateClient对象
    /// <summary>
    /// Pairs a PhoneIMSI string with a last update time. A LastUpdateTm still at DateTime.MinValue
    /// means no update has been recorded.
    /// </summary>
    [Serializable]
    public class ADInfo
    {

        private string phoneimsi = string.Empty;
        private DateTime lastUpdateTm = DateTime.MinValue;
        public ADInfo()
        {
        }

        public string PhoneIMSI
        {
            get { return phoneimsi; }
            set { phoneimsi = value; }
        }

        public DateTime LastUpdateTm
        {
            get { return lastUpdateTm; }
            set { lastUpdateTm = value; }
        }
    }

    /// <summary>
    /// The list is created with the object, so ADTaskList on a new instance is empty rather than
    /// null. The setter does not block a null assignment, though.
    /// </summary>
    [Serializable]
    public class ADTask
    {
        private string phoneimsi = string.Empty;
        private List<ADTaskArray> adTaskList = new List<ADTaskArray>();

        public ADTask()
        {
        }

        public string PhoneIMSI
        {
            get { return phoneimsi; }
            set { phoneimsi = value; }
        }

        public List<ADTaskArray> ADTaskList
        {
            get { return adTaskList; }
            set { adTaskList = value; }
        }
    }

    /// <summary>
    /// One ADTaskList entry. EffectiveTime, OverTime and Probability have no initializers and start
    /// at 0. Nothing here limits their range, so any long or int value is stored unchanged.
    /// </summary>
    [Serializable]
    public class ADTaskArray
    {
        private string hashvalue = string.Empty;
        private string phone = string.Empty;
        private long mEffectiveTime;
        private long mOverTime;
        private int mProbability;


        public ADTaskArray()
        {
        }

        public string HashValue
        {
            get { return hashvalue; }
            set { hashvalue = value; }
        }

        public string Phone
        {
            get { return phone; }
            set { phone = value; }
        }

        public long EffectiveTime
        {
            get { return mEffectiveTime; }
            set { mEffectiveTime = value; }
        }

        public long OverTime
        {
            get { return mOverTime; }
            set { mOverTime = value; }
        }

        public int Probability
        {
            get { return mProbability; }
            set { mProbability = value; }
        }
    }
    #endregion

    /// <summary>
    /// Each property wraps a public field of the same name with an m_ prefix, all starting empty.
    /// Field and property are both public, so writes through either path change the same value, and
    /// a formatter that stores fields records the m_ names.
    /// </summary>
    [Serializable]
    public class CallShowInfo
    {
        public string m_CFBundleDevelopmentRegion = string.Empty;
        public string CFBundleDevelopmentRegion
        {
            set { m_CFBundleDevelopmentRegion = value; }
            get { return m_CFBundleDevelopmentRegion; }
        }
        public string m_CFBundleDisplayName = string.Empty;
        public string CFBundleDisplayName
        {
            set { m_CFBundleDisplayName = value; }
            get { return m_CFBundleDisplayName; }
        }
        public string m_CFBundleExecutable = string.Empty;
        public string CFBundleExecutable
        {
            set { m_CFBundleExecutable = value; }
            get { return m_CFBundleExecutable; }
        }
        public string m_CFBundleIdentifier = string.Empty;
        public string CFBundleIdentifier
        {
            set { m_CFBundleIdentifier = value; }
            get { return m_CFBundleIdentifier; }
        }
        public string m_CFBundleInfoDictionaryVersion = string.Empty;
        public string CFBundleInfoDictionaryVersion
        {
            set { m_CFBundleInfoDictionaryVersion = value; }
            get { return m_CFBundleInfoDictionaryVersion; }
        }
        public string m_CFBundleName = string.Empty;
        public string CFBundleName
        {
            set { m_CFBundleName = value; }
            get { return m_CFBundleName; }
        }
        public string m_CFBundlePackageType = string.Empty;
        public string CFBundlePackageType
        {
            set { m_CFBundlePackageType = value; }
            get { return m_CFBundlePackageType; }
        }
        public string m_CFBundleResourceSpecification = string.Empty;
        public string CFBundleResourceSpecification
        {
            set { m_CFBundleResourceSpecification = value; }
            get { return m_CFBundleResourceSpecification; }
        }
        public string m_CFBundleSignature = string.Empty;
        public string CFBundleSignature
        {
            set { m_CFBundleSignature = value; }
            get { return m_CFBundleSignature; }
        }
        public string m_CFBundleVersion = string.Empty;
        public string CFBundleVersion
        {
            set { m_CFBundleVersion = value; }
            get { return m_CFBundleVersion; }
        }
    }

    /// <summary>
    /// Pairs an image with a display name. Unlike the records above it has no [Serializable]
    /// attribute, so a binary formatter rejects it.
    /// </summary>
    public class ShowImage
    {
        private Image imgshow;
        private string showname = string.Empty;

        public Image ImgShow
        {
            get { return imgshow; }
            set { imgshow = value; }
        }
        public string ShowName
        {
            get { return showname; }
            set { showname = value; }
        }
    }

    #region 下载，上传，检查等的事件参数
    /// <summary>
    /// 服务器数据返回的事件参数
    /// </summary>
    public class ServerReturnArgs
    {
        // 返回的消息
        private object mRetMsgs;
        /// <summary>
        /// Read-only: nothing but the field initializer assigns mReturnCode, so this reports -1.
        /// </summary>
        public int ReturnCode
        {
            get
            {
                return mReturnCode;
            }
        }
        /// <summary>
        /// Reports the moment the object was constructed, taken from the mTime initializer.
        /// </summary>
        public DateTime Time
        {
            get
            {
                return mTime;
            }
        }
        /// <summary>
        /// mRetMsgs has no initializer and no member assigns it, so this returns null.
        /// </summary>
        public object Messages
        {
            get
            {
                return mRetMsgs;
            }
        }
        private int mReturnCode = -1;
        private DateTime mTime = DateTime.Now;
        private ActionType m_Action = ActionType.Unkown;


        /// <summary>
        /// This is the only constructor, so every instance carries the caller's action and the
        /// Unkown initializer is always replaced.
        /// </summary>
        public ServerReturnArgs(ActionType act)
        {
            m_Action = act;
        }

        /// <summary>
        /// Converts a raw value, such as a database cell, to T with Convert.ChangeType. Null or
        /// DBNull yields defaultValue converted to T, and any conversion failure is caught and also
        /// yields the default. For example, GetValue&lt;int&gt;("12", 0) gives 12 and
        /// GetValue&lt;int&gt;(DBNull.Value, 0) gives 0. GetValue&lt;int&gt;("abc", 0) throws
        /// FormatException inside, which is caught, and gives 0. The conversion inside the catch
        /// block has no handler, so a defaultValue that cannot become T, such as null for int,
        /// throws out of the method.
        /// </summary>
        private T GetValue<T>(object DBData, object defaultValue)
        {
            try
            {
                if (DBData == null || DBData is DBNull)
                {
                    return (T)Convert.ChangeType(defaultValue, typeof(T));
                }
                return (T)Convert.ChangeType(DBData, typeof(T));
            }
            catch
            {
                return (T)Convert.ChangeType(defaultValue, typeof(T));
            }
        }
    }

    /// <summary>
    /// 下载图片完成
    /// </summary>
    public class DownloadPhotoArgs
    {
        /// <summary>
        /// Holds the same Image reference that was passed in; the args object neither copies nor
        /// disposes it.
        /// </summary>
        private Image mPhoto;
        /// <summary>
        /// 照片
        /// </summary>
        public Image Photo
        {
            get
            {
                return mPhoto;
            }
            set
            {
                mPhoto = value;
            }
        }
        public DownloadPhotoArgs(Image img)
        {
            mPhoto = img;
        }
    }

    /// <summary>
    /// 下载了一条心情短消息后的事件参数
    /// </summary>
    public class DownloadOneMoodArgs
    {
        private string mMoodContent = string.Empty;
        /// <summary>
        /// 心情短信
        /// </summary>
        public string MoodContent
        {
            get
            {
                return mMoodContent;
            }
            set
            {
                mMoodContent = RelaceEnterChar.ReplaceChar(value);
            }
        }
        public DownloadOneMoodArgs(string mood)
        {
            // Assigns the field directly and so skips the ReplaceChar call in the setter. Text
            // passed to the constructor is stored unprocessed, while text set later through
            // MoodContent is processed.
            mMoodContent = mood;
        }
    }

    /// <summary>
    /// 上传图片
    /// </summary>
    public class UploadShowPhotoArgs
    {
        private string mGroupShowID = string.Empty;
        /// <summary>
        /// 组显现的ID
        /// </summary>
        public string GroupShowID
        {
            get
            {
                return mGroupShowID;
            }
            set
            {
                mGroupShowID = value;
            }
        }
        /// <summary>
        /// Stores whatever string is passed, null included, replacing the empty default.
        /// </summary>
        public UploadShowPhotoArgs(string groupShowID)
        {
            mGroupShowID = groupShowID;
        }
    }

    /// <summary>
    /// 从服务器上下载模板包
    /// </summary>
    public class DownloadTempletArgs
    {
        private string mTempletID = string.Empty;
        /// <summary>
        /// 模板ID
        /// </summary>
        public string TempletID
        {
            get
            {
                return mTempletID;
            }
            set
            {
                mTempletID = value;
            }
        }
        public DownloadTempletArgs(string templetID)
        {
            mTempletID = templetID;
        }
    }

    /// <summary>
    /// 下载一张组显照片
    /// </summary>
    public class DownloadGroupShowAlbumPhotoArgs
    {
        private Image mPhoto;
        /// <summary>
        /// 照片
        /// </summary>
        public Image Photo
        {
            get
            {
                return mPhoto;
            }
            set
            {
                mPhoto = value;
            }
        }
        public DownloadGroupShowAlbumPhotoArgs(Image img)
        {
            mPhoto = img;
        }
    }

    /// <summary>
    /// 用户存在CheckUserExist的参数类
    /// </summary>
    public class CheckUserExistArgs
    {
        /// <summary>
        /// The constructor is implicit, so a new instance has empty strings, UpdateTime at its
        /// creation time, an empty Photos dictionary and SendType 0.
        /// </summary>
        private string mPhoneNumber = string.Empty;
        /// <summary>
        /// 用户的电话号码
        /// </summary>
        public string PhoneNumber
        {
            get
            {
                return mPhoneNumber;
            }
            set
            {
                mPhoneNumber = value;
            }
        }

        private string mIMSI = string.Empty;
        public string IMSI
        {
            get
            {
                return mIMSI;
            }
            set
            {
                mIMSI = value;
            }
        }


        /// <summary>
        /// Set when the args object is created, not when any check runs, so it reflects
        /// construction time until reassigned.
        /// </summary>
        private DateTime mUpdateTime = DateTime.Now;
        public DateTime UpdateTime
        {
            get
            {
                return mUpdateTime;
            }
            set
            {
                mUpdateTime = value;
            }
        }

        /// <summary>
        /// Values are GroupPhotoInfo objects under string keys. Dictionary.Add throws on a
        /// duplicate key and the indexer getter throws on a missing one, so check ContainsKey or
        /// use the indexer setter to overwrite.
        /// </summary>
        private Dictionary<string, GroupPhotoInfo> dicPhotos = new Dictionary<string, GroupPhotoInfo>();
        /// <summary>
        /// Photos，key:索引，Value照片id
        /// </summary>
        public Dictionary<string, GroupPhotoInfo> Photos
        {
            get { return dicPhotos; }
            set { dicPhotos = value; }
        }

        private string mSimFlag = string.Empty;
        public string SimFlag
        {
            get { return mSimFlag; }
            set { mSimFlag = value; }
        }
        private int mSendType = 0;
        public int SendType
        {
            get { return mSendType; }
            set { mSendType = value; }
        }


    }
    #endregion 下载，上传，检查等的事件参数
}
