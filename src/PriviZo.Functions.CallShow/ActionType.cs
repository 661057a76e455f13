/*
 * Gives each call-show request kind a fixed integer code, written partly in hex and partly in
 * decimal. Members are listed alphabetically rather than by value, and every code is distinct, so
 * converting a code back to ActionType is unambiguous.
 */
namespace PriviZo.Functions.CallShow

{
    public enum ActionType
    {
        /// <summary>
        /// Account and password codes sit together at 70 to 76, for example 0x4a is 74.
        /// </summary>
        CheckHaveInitPwd = 0x4a,
        CheckUserExist = 1,
        DownloadBlackAndRule = 12,
        DownloadCommentAndMoodCount = 0x32,
        DownloadContact = 0x4d,
        /// <summary>
        /// Enterprise-show codes run from 0x5b to 0x5e, which is 91 to 94, the highest values here.
        /// </summary>
        DownloadEnterpriseShowGPRS = 0x5c,
        DownloadEnterpriseShowPhoneNumber = 0x5d,
        DownloadEnterpriseShowPhoto = 0x5b,
        DownloadFriendNewestMood = 0x10,
        DownloadGroupShowAlbumInfo = 0x33,
        DownloadGroupShowAlbumPhoto = 0x34,
        DownloadGroupShowAlbumPhotoComment = 0x35,
        DownloadGroupShowComment = 14,
        DownloadGroupShowList = 10,
        DownloadGroupShowMood = 0x11,
        DownloadNewMessage = 15,
        DownloadOneMood = 0x12,
        DownloadShowPhoto = 11,
        DownloadTemplet = 0x13,
        DownloadUserGrade = 0x36,
        GetModifyPwdQuestion = 0x49,
        InitUserPassword = 0x47,
        LoginByPhoneNumberAndPassword = 70,
        ModifyUserPassword = 0x48,
        RegisterUser = 6,
        ResetUserPassword = 0x4b,
        SendMessageToFriend = 0x3c,
        TransferUserData = 0x4c,
        UploadAllContact = 4,
        UploadBlackAndRule = 3,
        UploadComment = 7,
        UploadContactGroup = 0x2b,
        UploadDelAlbumOnePhoto = 0x18,
        UploadDelComment = 0x16,
        UploadDelGroupShow = 20,
        UploadDelMood = 0x17,
        UploadEnterpriseShowClickCount = 0x5e,
        UploadIncContact = 5,
        UploadMood = 8,
        UploadShowPhoto = 2,
        UploadStatistics = 0x29,
        UploadTemplet = 9,
        /// <summary>
        /// This is the only negative code. Casting an unlisted integer such as 13 gives an unnamed
        /// ActionType value, not this member.
        /// </summary>
        Unkown = -1
    }
}
