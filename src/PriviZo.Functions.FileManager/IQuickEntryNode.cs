/*
 * Defines the kinds of quick-access entry and the interface an entry node implements, pairing a
 * read-only path with a current path and a filter over child file entries.
 */
using System.Windows.Forms;
using System.IO;

using PriviZo.Mobile.iPhone;

using PriviZo.Functions;

namespace PriviZo.Functions.FileManager {
    internal enum QuickEntryType {

        Document,
        Photo,
        Wallpaper,
        SystemRingTone,

        // 图书
        iBooks,
        PandaReader,

        // 媒体资料
        Music,
        Video,
        Record,

        SystemApplication,
        UserApplication,

        CydiaInatallFolder,
        InstallousFolder,

        Unknow,

    }

    internal interface IQuickEntryNode {

        QuickEntryType QuickEntryType { get; }
        string Path { get; }
        /// <summary>
        /// Unlike Path, this has a setter, so callers can change it while Path stays fixed.
        /// </summary>
        string CurrentPath { get; set; }
        bool IsRequireJailBreak { get; }

        bool IsThirdParty { get; set; }

        bool FilterChildren(iPhoneFileInfo fileInfo);

    }
}
