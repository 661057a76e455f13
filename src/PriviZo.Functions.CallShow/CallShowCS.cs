/*
 * Holds the data objects that carry call-show results: block and visibility lists per image,
 * notification, comment and mood counts, message-center entries, album details, user grades, and
 * enterprise-show photos, phone lists and click counts. Each Download...Args type wraps one
 * collection or a few counters, and callers fill the element types it holds one property at a
 * time. Collections are created at field initialization, so a new object exposes empty lists or
 * dictionaries rather than null until a setter replaces them. Free-text setters pass through
 * RelaceEnterChar.ReplaceChar, so stored text uses only line feeds.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Net.NetworkInformation;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace PriviZo.Functions.CallShow
{
    /// <summary>
    /// Pairs a group-show ID with a photo name and a flag for whether the photo is open to
    /// contacts.
    /// </summary>
    public class GroupPhotoInfo
    {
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

        public bool IsOpenToContact
        {
            get
            {
                return mIsOpenToContact;
            }
            set
            {
                mIsOpenToContact = value;
            }
        }

        public string PhotoName
        {
            get
            {
                return mPhotoName;
            }
            set
            {
                mPhotoName = value;
            }
        }

        /// <summary>
        /// A parameterless instance reports "-1" here until a caller assigns an ID through the
        /// setter or the three-argument constructor.
        /// </summary>
        private string mGroupShowID = "-1";
        /// <summary>
        /// Defaults to true, so an instance built without arguments counts as open to contacts
        /// unless changed.
        /// </summary>
        private bool mIsOpenToContact = true;
        private string mPhotoName = string.Empty;

        public GroupPhotoInfo()
        {
        }

        /// <summary>
        /// The third argument, groupShowName, is stored as PhotoName, not under a separate name
        /// property.
        /// </summary>
        public GroupPhotoInfo(string groupShowID, bool isOpenToContact, string groupShowName)
        {
            mGroupShowID = groupShowID;
            mIsOpenToContact = isOpenToContact;
            mPhotoName = groupShowName;
        }
    }
    #region 下载passd
    /// <summary>
    /// 下载黑白名单返回参数
    /// </summary>
    public class DownloadBlackAndRuleArgs
    {
        /// <summary>
        /// Keyed by image number, with each value holding that image's four block and visibility
        /// lists; the setter swaps in the caller's dictionary as given, so assigning null makes
        /// this getter return null.
        /// </summary>
        public Dictionary<string, BlackAndRule> DicImgToBlackRule
        {
            get { return mDicImgToBlackRule; }
            set { mDicImgToBlackRule = value; }
        }
        /// <summary>
        /// 图片号 黑白名单对应的字典
        /// </summary>
        private Dictionary<string, BlackAndRule> mDicImgToBlackRule =
            new Dictionary<string, BlackAndRule>();
        public DownloadBlackAndRuleArgs()
        {
        }
    }
    /// <summary>
    /// 下载一个图片的黑白名单
    /// </summary>
    public class BlackAndRule
    {
        /// <summary>
        /// The four lists are independent: nothing here stops an ID or contact from appearing in
        /// both a black list and a visible list, or appearing twice in one list.
        /// </summary>
        public List<string> ListBlackGroupShowID
        {
            get { return mListBlackGroupShowID; }
            set { mListBlackGroupShowID = value; }
        }
        public List<string> ListBlackContact
        {
            get { return mListBlackContact; }
            set { mListBlackContact = value; }
        }
        public List<string> ListRuleGroupShowID
        {
            get { return mListRuleGroupShowID; }
            set { mListRuleGroupShowID = value; }
        }
        public List<string> ListRuleContact
        {
            get { return mListRuleContact; }
            set { mListRuleContact = value; }
        }

        /// <summary>
        /// 图片屏蔽列表(黑名单)
        /// </summary>
        private List<string> mListBlackGroupShowID = new List<string>();
        /// <summary>
        /// 电话本屏蔽列表(黑名单)
        /// </summary>
        private List<string> mListBlackContact = new List<string>();
        /// <summary>
        /// 图片可见列表
        /// </summary>
        private List<string> mListRuleGroupShowID = new List<string>();
        /// <summary>
        /// 电话本可见列表
        /// </summary>
        private List<string> mListRuleContact = new List<string>();
        public BlackAndRule()
        {

        }
    }
    #endregion
    #region 获取用户所有的通知数
    public class DownloadCommentAndMoodCountArgs
    {
        /// <summary>
        /// Both counters start at 0 and are set directly; they are not derived from the entries in
        /// DicCommentAndMood.
        /// </summary>
        public int AllMessageCount { get { return mAllMessageCount; } set { mAllMessageCount = value; } }
        public int NewMessageCount { get { return mNewMessageCount; } set { mNewMessageCount = value; } }
        /// <summary>
        /// 联系人评论数和新心情数结构
        /// </summary>
        public Dictionary<string, CommentAndMood> DicCommentAndMood { get { return mDicCommentAndMood; } set { mDicCommentAndMood = value; } }
        private int mAllMessageCount = 0;
        private int mNewMessageCount = 0;
        private Dictionary<string, CommentAndMood> mDicCommentAndMood = new Dictionary<string, CommentAndMood>();
    }
    /// <summary>
    /// 联系人通知数结构
    /// </summary>
    public class CommentAndMood
    {
        /// <summary>
        /// One contact's totals, identified by phone number and group-show ID, with separate all
        /// and new counts for comments and for moods.
        /// </summary>
        public string PhoneNumber { get { return mPhoneNumber; } set { mPhoneNumber = value; } }
        public string GroupShowID { get { return mGroupShowID; } set { mGroupShowID = value; } }
        public int AllCommentCount { get { return mAllCommentCount; } set { mAllCommentCount = value; } }
        public int NewCommentCount { get { return mNewCommentCount; } set { mNewCommentCount = value; } }
        public int AllMoodCount { get { return mAllMoodCount; } set { mAllMoodCount = value; } }
        public int NewMoodCount { get { return mNewMoodCount; } set { mNewMoodCount = value; } }
        private string mPhoneNumber = string.Empty;
        private string mGroupShowID = string.Empty;
        private int mAllCommentCount = 0;
        private int mNewCommentCount = 0;
        private int mAllMoodCount = 0;
        private int mNewMoodCount = 0;
    }
    #endregion
    #region 获取图片组列表
    /// <summary>
    /// 获取图片组列表参数
    /// </summary>
    public class DownloadGroupShowListArgs
    {
        /// <summary>
        /// 图片组列表字典
        /// </summary>
        public Dictionary<string, string> DicGroupShowList
        {
            get { return mDicGroupShowList; }
            set { mDicGroupShowList = value; }
        }
        /// <summary>
        /// Starts empty; the setter replaces the whole dictionary rather than merging entries into
        /// it.
        /// </summary>
        private Dictionary<string, string> mDicGroupShowList = new Dictionary<string, string>();
    }
    #endregion
    #region 获取其他组评论
    /// <summary>
    /// 获取其他联系人组评论参数
    /// </summary>
    public class DownloadGroupShowCommentArgs
    {
        /// <summary>
        /// SuiteCommentCount and AllCommentCount are stored as given and are not checked against
        /// ListComment.Count.
        /// </summary>
        public int SuiteCommentCount { get { return mSuitCommentCount; } set { mSuitCommentCount = value; } }
        public int AllCommentCount { get { return mAllCommentCount; } set { mAllCommentCount = value; } }
        /// <summary>
        /// 评论列表
        /// </summary>
        public List<GroupShowComment> ListComment { get { return mListComment; } set { mListComment = value; } }
        private int mSuitCommentCount = 0;
        private int mAllCommentCount = 0;
        private List<GroupShowComment> mListComment = new List<GroupShowComment>();
    }
    /// <summary>
    /// 评论结构
    /// </summary>
    public class GroupShowComment
    {
        public string ID { get { return mID; } set { mID = value; } }
        public string GroupShowID { get { return mGroupShowID; } set { mGroupShowID = value; } }
        public string PhoneNumber { get { return mPhoneNumber; } set { mPhoneNumber = value; } }
        public DateTime Time { get { return mTime; } set { mTime = value; } }
        /// <summary>
        /// The setter normalizes line breaks before storing, so "ok\r\nthanks\r" is kept as
        /// "ok\nthanks\n"; null is stored as null.
        /// </summary>
        public string Comment { get { return mComment; } set { mComment = RelaceEnterChar.ReplaceChar(value); } }
        private string mID = string.Empty;
        private string mGroupShowID = string.Empty;
        private string mPhoneNumber = string.Empty;
        /// <summary>
        /// DateTime.Now is read when the object is created, so a comment whose Time is never set
        /// carries its creation moment in local time.
        /// </summary>
        private DateTime mTime = DateTime.Now;
        private string mComment = string.Empty;
    }
    #endregion
    #region 获取消息中心数据
    /// <summary>
    /// 下载消息中心参数
    /// </summary>
    public class DownloadNewMessageArgs
    {
        public int SuiteMessageCount { get { return mSuitMessageCount; } set { mSuitMessageCount = value; } }
        public int AllMessageCount { get { return mAllMessageCount; } set { mAllMessageCount = value; } }
        /// <summary>
        /// 消息中心列表
        /// </summary>
        public List<NewMessage> ListMessage { get { return mListMessage; } set { mListMessage = value; } }
        /// <summary>
        /// Like the comment counters, these two counts are independent of ListMessage and default
        /// to 0.
        /// </summary>
        private int mSuitMessageCount = 0;
        private int mAllMessageCount = 0;
        private List<NewMessage> mListMessage = new List<NewMessage>();
    }
    /// <summary>
    /// 消息中心内容结构
    /// </summary>
    public class NewMessage
    {
        public string ID { get { return mID; } set { mID = value; } }
        public MessageType Type { get { return mType; } set { mType = value; } }
        public DateTime Time { get { return mTime; } set { mTime = value; } }
        /// <summary>
        /// Content gets the same line-break normalization as comments, so a lone "\r" becomes "\n".
        /// </summary>
        public string Content { get { return mContent; } set { mContent = RelaceEnterChar.ReplaceChar(value); } }
        private string mID = string.Empty;
        /// <summary>
        /// Remains TypeValue_UnKnow until the Type setter assigns a real message type.
        /// </summary>
        private MessageType mType = MessageType.TypeValue_UnKnow;
        private DateTime mTime = DateTime.Now;
        private string mContent = string.Empty;
    }
    #endregion
    #region 获取好友新心情情

    public class DownloadFriendNewestMoodArgs
    {
        /// <summary>
        /// TotalMoodCount is a separate value and is not kept equal to ListMood.Count.
        /// </summary>
        public int TotalMoodCount { get { return mTotalMoodCount; } set { mTotalMoodCount = value; } }
        public List<FriendNewestMood> ListMood { get { return mListMood; } set { mListMood = value; } }
        private int mTotalMoodCount = 0;
        private List<FriendNewestMood> mListMood = new List<FriendNewestMood>();
    }
    /// <summary>
    /// 好友新心情结构
    /// </summary>
    public class FriendNewestMood
    {
        public string PhoneNumber { get { return mPhoneNumber; } set { mPhoneNumber = value; } }
        public string GroupShowID { get { return mGroupShowID; } set { mGroupShowID = value; } }
        /// <summary>
        /// MoodMsg is normalized on set: "hi\rthere" is stored as "hi\nthere".
        /// </summary>
        public string MoodMsg { get { return mMoodMsg; } set { mMoodMsg = RelaceEnterChar.ReplaceChar(value); } }
        private string mPhoneNumber = string.Empty;
        private string mGroupShowID = string.Empty;
        private string mMoodMsg = string.Empty;
    }
    #endregion
    #region 获取他人心情列表
    /// <summary>
    /// 获取他人心情列表参数
    /// </summary>
    public class DownloadGroupShowMoodArgs
    {
        /// <summary>
        /// SuitMoodCount and AllMoodCount are plain counters set by the caller; ListMood can hold
        /// any number of entries.
        /// </summary>
        public int SuitMoodCount { get { return mSuitMoodCount; } set { mSuitMoodCount = value; } }
        public int AllMoodCount { get { return mAllMoodCount; } set { mAllMoodCount = value; } }
        /// <summary>
        /// 心情列表
        /// </summary>
        public List<GroupShowMood> ListMood { get { return mListMood; } set { mListMood = value; } }
        private int mSuitMoodCount = 0;
        private int mAllMoodCount = 0;
        private List<GroupShowMood> mListMood = new List<GroupShowMood>();
    }
    /// <summary>
    /// 心情结构
    /// </summary>
    public class GroupShowMood
    {
        public string ID { get { return mID; } set { mID = value; } }
        public string GroupShowID { get { return mGroupShowID; } set { mGroupShowID = value; } }
        public DateTime Time { get { return mTime; } set { mTime = value; } }
        /// <summary>
        /// Mood text is normalized on set, so only "\n" line breaks reach readers of this property.
        /// </summary>
        public string Mood { get { return mMood; } set { mMood = RelaceEnterChar.ReplaceChar(value); } }
        private string mID = string.Empty;
        private string mGroupShowID = string.Empty;
        /// <summary>
        /// Defaults to the creation time, as in the comment and message types.
        /// </summary>
        private DateTime mTime = DateTime.Now;
        private string mMood = string.Empty;
    }
    #endregion
    #region 获取联系人图片评论相关
    /// <summary>
    /// 获取他人图片组左右滑动大图的图片及相关信息参数
    /// </summary>
    public class DownloadGroupShowAlbumInfoArgs
    {
        /// <summary>
        /// 图片信息相关链表
        /// </summary>
        public List<GroupShowAlbumInfo> ListAlbum { get { return mListAlbum; } set { mListAlbum = value; } }
        private List<GroupShowAlbumInfo> mListAlbum = new List<GroupShowAlbumInfo>();
    }
    /// <summary>
    /// 图片相关信息结构
    /// </summary>
    public class GroupShowAlbumInfo
    {
        /// <summary>
        /// One photo in a contact's group, with its time, name, and the counts of comments and
        /// moods attached to it.
        /// </summary>
        public string PhotoID { get { return mPhotoID; } set { mPhotoID = value; } }
        public DateTime Time { get { return mTime; } set { mTime = value; } }
        public int CommentCount { get { return mCommentCount; } set { mCommentCount = value; } }
        public int MoodCount { get { return mMoodCount; } set { mMoodCount = value; } }
        public string Name { get { return mName; } set { mName = value; } }
        private string mPhotoID = string.Empty;
        private DateTime mTime = DateTime.Now;
        private int mCommentCount = 0;
        private int mMoodCount = 0;
        private string mName = string.Empty;
    }
    /// <summary>
    /// 获取联系人图片组中某张图片的评论参数
    /// </summary>
    public class DownloadGroupShowAlbumPhotoCommentArgs
    {
        /// <summary>
        /// 评论列表
        /// </summary>
        public List<GroupShowComment> ListComment { get { return mListComment; } set { mListComment = value; } }
        /// <summary>
        /// Reuses GroupShowComment, so these comments also have their line breaks normalized on
        /// set.
        /// </summary>
        private List<GroupShowComment> mListComment = new List<GroupShowComment>();
    }
    #endregion
    #region 获取自己和他人级别参数
    /// <summary>
    /// 获取用户级别和满足级别最少距离参数
    /// </summary>
    public class DownloadUserGradeArgs
    {
        /// <summary>
        /// SelfGrade is a string while SelfScore and DiffScore are integers starting at 0; no
        /// relation between the scores is enforced here.
        /// </summary>
        public string SelfGrade { get { return mSelfGrade; } set { mSelfGrade = value; } }
        public int SelfScore { get { return mSelfScore; } set { mSelfScore = value; } }
        public int DiffScore { get { return mDiffScore; } set { mDiffScore = value; } }
        public Dictionary<string, string> DicUserGrade { get { return mDicUserGrade; } set { mDicUserGrade = value; } }
        private string mSelfGrade = string.Empty;
        private int mSelfScore = 0;
        private int mDiffScore = 0;
        /// <summary>
        /// Maps one string to another for other users' grades; it starts empty, and duplicate keys
        /// follow normal Dictionary rules.
        /// </summary>
        private Dictionary<string, string> mDicUserGrade = new Dictionary<string, string>();
    }
    #endregion
    #region 上传评论参数
    /// <summary>
    /// 上传评论数
    /// </summary>
    public class UploadCommentArgs
    {
        public string CommentID { get { return mCommentID; } set { mCommentID = value; } }
        public int CommentCount { get { return mCommentCount; } set { mCommentCount = value; } }
        /// <summary>
        /// CommentID starts empty and CommentCount starts at 0 until the upload result sets them.
        /// </summary>
        private string mCommentID = string.Empty;
        private int mCommentCount = 0;
    }
    #endregion
    #region 下载企业秀图片参数

    /// <summary>
    /// 下载企业秀图片参数
    /// </summary>
    public class DownloadEnterpriseShowPhotoArgs
    {
        /// <summary>
        /// 图片
        /// </summary>
        public Image Photo { get { return mPhoto; } set { mPhoto = value; } }

        /// <summary>
        /// Has no initializer, so Photo is null until set; this holder never disposes the Image it
        /// keeps.
        /// </summary>
        private Image mPhoto;
    }
    #endregion
    #region 下载企业秀GPRS波动设置

    /// <summary>
    /// 下载企业秀GPRS波动设置参数
    /// </summary>
    public class DownloadEnterpriseShowGPRSArgs
    {
        /// <summary>
        /// 是否开启GPRS波动设置
        /// </summary>
        public bool OpenUpdateByGPRS { get { return mOpenUpdateByGPRS; } set { mOpenUpdateByGPRS = value; } }
        /// <summary>
        /// Defaults to false, so the setting counts as off unless a download result turns it on.
        /// </summary>
        private bool mOpenUpdateByGPRS = false;
    }
    #endregion
    #region 下载存在企业秀的电话号码列表
    /// <summary>
    /// 下载存在企业秀的电话号码列表
    /// </summary>
    public class DownloadEnterpriseShowPhoneNumberArgs
    {
        /// <summary>
        /// Two levels of lookup: the outer key leads to an EnterpriseShowPhoneNumber, and that
        /// object's own dictionary leads to individual photo records.
        /// </summary>
        public Dictionary<string, EnterpriseShowPhoneNumber> DicEnterpriseShow
        {
            get { return mDicEnterpriseShow; }
            set { mDicEnterpriseShow = value; }
        }

        private Dictionary<string, EnterpriseShowPhoneNumber> mDicEnterpriseShow =
            new Dictionary<string, EnterpriseShowPhoneNumber>();
    }
    /// <summary>
    /// 批量下载电话号码
    /// </summary>
    public class EnterpriseShowPhoneNumber
    {
        public string PhoneNumber
        {
            get { return mPhoneNumber; }
            set { mPhoneNumber = value; }
        }
        public Dictionary<string, EnterpriseShowPhone> DicEnterpriseShowPhone
        {
            get { return mDicEnterpriseShowPhone; }
            set { mDicEnterpriseShowPhone = value; }
        }
        private string mPhoneNumber = string.Empty;
        /// <summary>
        /// Nothing ties this dictionary's keys, or the outer dictionary's keys, to the PhoneNumber
        /// value stored alongside it.
        /// </summary>
        private Dictionary<string, EnterpriseShowPhone> mDicEnterpriseShowPhone =
            new Dictionary<string, EnterpriseShowPhone>();
    }
    /// <summary>
    /// 企业秀图片结构
    /// </summary>
    public class EnterpriseShowPhone
    {
        public string PhotoHash
        {
            get { return mPhotoHash; }
            set { mPhotoHash = value; }
        }
        public DateTime EffectiveTime
        {
            get { return mEffectiveTime; }
            set { mEffectiveTime = value; }
        }
        public DateTime OverTime
        {
            get { return mOverTime; }
            set { mOverTime = value; }
        }
        public int Probability
        {
            get { return mProbability; }
            set { mProbability = value; }
        }

        private string mPhotoHash = string.Empty;
        /// <summary>
        /// An unset EffectiveTime or OverTime reads as DateTime.MinValue, which compares earlier
        /// than any real date.
        /// </summary>
        private DateTime mEffectiveTime = DateTime.MinValue;
        private DateTime mOverTime = DateTime.MinValue;
        /// <summary>
        /// Starts at 0 and is stored without any range check.
        /// </summary>
        private int mProbability = 0;
    }
    #endregion
    #region 企业秀点击数参数
    /// <summary>
    /// 企业秀点击数参数
    /// </summary>
    public class EnterpriseShowClickCountArgs
    {
        public string PhoneNumber { get { return mPhoneNumber; } set { mPhoneNumber = value; } }
        public string PhotoHash { get { return mPhotoHash; } set { mPhotoHash = value; } }
        public int ClickCount { get { return mClickCount; } set { mClickCount = value; } }
        private string mPhoneNumber = string.Empty;
        private string mPhotoHash = string.Empty;
        private int mClickCount = 0;

        /// <summary>
        /// This is the only constructor, so every instance must be built with all three values; no
        /// parameterless form exists.
        /// </summary>
        public EnterpriseShowClickCountArgs(string phoneNumber, string photoHash, int clickCount)
        {
            mClickCount = clickCount;
            mPhoneNumber = phoneNumber;
            mPhotoHash = photoHash;
        }
    }
    #endregion
}
