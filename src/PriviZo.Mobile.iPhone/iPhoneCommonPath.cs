/*
 * Maps named data locations on an iOS device, such as the address book, SMS, call history, media
 * and preference files, to absolute device paths. Most getters pass a /private/var/root/ path
 * through CheckPathByVersion, which swaps that prefix for /private/var/mobile/ once the device's
 * VersionNumber is 113 or more. The remaining getters return fixed strings whatever the firmware.
 * The device may be null; then every rewritten path keeps its root form and Books_Folder answers
 * Books. Nothing is cached: each getter reads the device's VersionNumber again at call time.
 */
using System;

namespace PriviZo.Mobile.iPhone{
    public partial class iPhoneCommonPath{
        /// <summary>
        /// May be null; each use checks it first.
        /// </summary>
        private iDevice iphone;
        /// <summary>
        /// True only when a device was given and its DeviceType starts with "iPad" or "iProd"; it
        /// stays false for a null device.
        /// </summary>
        private bool isiPad;

        public iPhoneCommonPath(iDevice iphone) {
            this.iphone = iphone;

            if (this.iphone != null) {
                // StartsWith(string) is case-sensitive and culture-aware, so a lower-case
                // "ipad2,1" would not set the flag, and a null DeviceType would throw here.
                if (this.iphone.DeviceType.StartsWith("iPad") ||
                        this.iphone.DeviceType.StartsWith("iProd")) {
                    this.isiPad = true;
                }
            }
        }

        public String AddressBook_DB {
            // With VersionNumber 113 or more this reads
            // /private/var/mobile/Library/AddressBook/AddressBook.sqlitedb; below that, or with no
            // device, the root path is returned as written.
            get { return this.CheckPathByVersion("/private/var/root/Library/AddressBook/AddressBook.sqlitedb"); }
        }

        public String AddressImages_DB {
            get { return this.CheckPathByVersion("/private/var/root/Library/AddressBook/AddressBookImages.sqlitedb"); }
        }

        public String AddressBook_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/AddressBook"); }
        }

        public String PeoplePicker_Plist {
            get { return this.CheckPathByVersion("/private/var/root/Library/Preferences/com.apple.PeoplePicker.plist"); }
        }

        public String SpeedDial_Plist {
            get { return this.CheckPathByVersion("/private/var/root/Library/Preferences/com.apple.mobilephone.speeddial.plist"); }
        }

        public String CallHistory_DB {
            // Both CallHistory getters skip CheckPathByVersion, so they name /private/var/root on
            // every firmware, even where the address-book paths have moved to /private/var/mobile.
            get { return "/private/var/root/Library/CallHistory/call_history.db"; }
        }

        public String CallHistory_Folder {
            get { return "/private/var/root/Library/CallHistory"; }
        }

        public String Calendar_DB {
            get { return this.CheckPathByVersion("/private/var/root/Library/Calendar/Calendar.sqlitedb"); }
        }

        public String Calendar_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/Calendar"); }
        }

        public String Notes_DB {
            // Not rewritten, while Notes_Folder below is: on 113 or later firmware Notes_Folder
            // gives /private/var/mobile/Library/Notes but this still gives the root file.
            get { return "/private/var/root/Library/Notes/notes.db"; }
        }

        public String Notes_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/Notes"); }
        }

        public String Mail_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/Mail"); }
        }

        public String UISounds_Folder {
            // System paths outside /private/var/root need no version check; CheckPathByVersion
            // would leave them unchanged anyway.
            get { return "/System/Library/Audio/UISounds"; }
        }

        public String Camera_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media/DCIM"); }
        }

        public String Camera_100APPLE_Folder {
            // Example: VersionNumber 200 turns this into /private/var/mobile/Media/DCIM/100APPLE.
            get { return this.CheckPathByVersion("/private/var/root/Media/DCIM/100APPLE"); }
        }

        public String Camera_999APPLE_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media/DCIM/999APPLE"); }
        }

        public String Camera_MISC_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media/DCIM/.MISC"); }
        }

        public String Media_Root_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media"); }
        }

        public String PhotosLibrary_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media/Photos"); }
        }

        public String iBook_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media/Books"); }
        }

        public String iTunes_Control_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media/iTunes_Control"); }
        }

        public String iTunes_DB {
            get { return this.CheckPathByVersion("/private/var/root/Media/iTunes_Control/iTunes/iTunesDB"); }
        }

        public String iTunes_CDB {
            // Written directly in its /private/var/mobile form. It shares a folder with iTunes_DB
            // only on 113 or later firmware; below that, iTunes_DB stays under root.
            get { return "/private/var/mobile/Media/iTunes_Control/iTunes/iTunesCDB"; }
        }

        public String SMS_DB {
            get { return this.CheckPathByVersion("/private/var/root/Library/SMS/sms.db"); }
        }

        public String SMS_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/SMS"); }
        }

        public String Ringtones_Plist {
            get { return this.CheckPathByVersion("/private/var/root/Media/iTunes_Control/iTunes/Ringtones.plist"); }
        }

        public String Ringtones_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Media/iTunes_Control/Ringtones"); }
        }
        public String Ringtones_Library_Folder {
            // Rooted at /Library rather than under /private/var, so it is returned as is.
            get { return "/Library/Ringtones"; }
        }

        public String Ring_Plist {
            // On 113 or later firmware this yields exactly the string Springboard_Plist returns;
            // below that the two differ only in root versus mobile.
            get { return this.CheckPathByVersion("/private/var/root/Library/Preferences/com.apple.springboard.plist"); }
        }

        public String Safari_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/Safari"); }
        }

        public String SafariDataFilePath {
            get {
                // Starts with /var/root, not /private/var/root, so it would not change even
                // through CheckPathByVersion; it is returned as is.
                return "/var/root/Library/Safari";
            }
        }

        public String Clock_Plist {
            // Despite the _Plist suffix, the value is a folder path ending in a slash.
            get { return "/System/Library/Clock/Resources/ClockBundle.bundle/Resources/"; }
        }

        public String Wallpaper_Folder {
            get { return "/System/Library/CoreServices/SpringBoard.app/"; }
        }

        public String LockBackground_Folder {
            // The SpringBoard wallpaper getters use the /var/mobile form with no /private prefix
            // and are never rewritten.
            get { return "/var/mobile/Library/SpringBoard/"; }
        }

        public String LockBackground_Path {
            get { return "/var/mobile/Library/SpringBoard/LockBackground.cpbitmap"; }
        }

        public String HomeBackground_Path {
            get { return "/var/mobile/Library/SpringBoard/HomeBackground.cpbitmap"; }
        }

        public String ABPhoneFormats_Plist {
            get { return "/System/Library/Frameworks/AddressBookUI.framework/ABPhoneFormats.plist"; }
        }

        public String Appsupport_File {
            get { return "/System/Library/Frameworks/AppSupport.framework/AppSupport"; }
        }

        public String IconDisplayOrder_Plist {
            get { return "/System/Library/CoreServices/SpringBoard.app/DisplayOrder.plist"; }
        }

        public String Calldata_DB {
            get { return "/System/Library/Frameworks/AppSupport.framework/calldata.db"; }
        }

        public String Springboard_Plist {
            get { return "/private/var/mobile/Library/Preferences/com.apple.springboard.plist"; }
        }

        public String Stocks_Plist {
            get { return this.CheckPathByVersion("/private/var/root/Library/Preferences/com.apple.stocks.plist"); }
        }

        public String Maps_Plist {
            get { return this.CheckPathByVersion("/private/var/root/Library/Maps/History.plist"); }
        }

        public String Maps_DB {
            get { return this.CheckPathByVersion("/private/var/root/Library/Caches/MapTiles/MapTiles.sqlitedb"); }
        }

        public String Voicemail_DB {
            get { return this.CheckPathByVersion("/private/var/root/Library/Voicemail/voicemail.db"); }
        }

        public String Weather_DB {
            get { return this.CheckPathByVersion("/private/var/root/Library/Preferences/com.apple.weather.plist"); }
        }

        public String WebClips_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/WebClips"); }
        }

        public String WorldClock_Plist {
            get { return this.CheckPathByVersion("/private/var/root/Library/Preferences/com.apple.mobiletimer.plist"); }
        }

        public String YoutubeCache_Folder {
            get { return this.CheckPathByVersion("/private/var/root/Library/YouTube/VideoCache"); }
        }

        public String Wifi_Plist {
            // SystemConfiguration preferences live under /private/var/preferences, outside both
            // the root and mobile trees, so no version rewrite applies.
            get { return "/private/var/preferences/SystemConfiguration/com.apple.wifi.plist"; }
        }

        public String NetworkPreferences_Plist {
            get { return this.CheckPathByVersion("/private/var/root/Library/Preferences/com.apple.preferences.network.plist"); }
        }

        public String NetworkIdentification_Plist {
            get { return "/private/var/preferences/SystemConfiguration/com.apple.network.identification.plist"; }
        }

        public String SystemPreferences_Plist {
            get { return "/private/var/preferences/SystemConfiguration/preferences.plist"; }
        }

        public String VoiceMemos_Folder {
            get { return "/var/mobile/Media/Recordings/"; }
        }

        public String VoiceMemos_DB {
            get { return "/var/mobile/Media/Recordings/Recordings.db"; }
        }

        public String IPA_Folder {
            // Keeps a trailing slash, so appending an application folder name gives a full path.
            get { return "/private/var/mobile/Applications/"; }
        }

        public String Daemon_Folder {
            // None of the daemon getters goes through CheckPathByVersion, so they stay under
            // /private/var/root/Media on every firmware.
            get { return "/private/var/root/Media/brareVan"; }
        }

        public String DaemonCmd_Folder {
            get { return "/private/var/root/Media/brareVan/cmd"; }
        }

        public String DaemonSms_Folder {
            get { return "/private/var/root/Media/brareVan/sms"; }
        }

        public String DaemonInstaller_Folder {
            get { return "/private/var/root/Media/brareVan/installer"; }
        }

        /// <summary>
        /// Static twin of Daemon_Folder that returns the identical string and needs no instance or
        /// device; the three static getters below mirror their instance counterparts the same way.
        /// </summary>
        public static String DaemonFolder {
            get {
                return "/private/var/root/Media/brareVan";
            }
        }

        public static String DaemonCmdFolder {
            get {
                return "/private/var/root/Media/brareVan/cmd";
            }

        }

        public static String DaemonSmsFolder {
            get {
                return "/private/var/root/Media/brareVan/sms";
            }
        }

        public static String DaemonInstallerFolder {
            get {
                return "/private/var/root/Media/brareVan/installer";
            }
        }

        public String Firewall_Folder {
            // Already written under /private/var/mobile, so CheckPathByVersion finds no root
            // prefix and returns it unchanged on every firmware; the same holds for the two
            // firewall files below.
            get { return this.CheckPathByVersion("/private/var/mobile/Media/P-Firewall"); }
        }

        public String Firewall_DB {
            get { return this.CheckPathByVersion("/private/var/mobile/Media/P-Firewall/BlackBook.sqlitedb"); }
        }

        public String Firewall_Plist {
            get { return this.CheckPathByVersion("/private/var/mobile/Media/P-Firewall/PandaFirewall.plist"); }
        }

        /// <summary>
        /// Only the exact type "iPhone3,1" gets the EBooks folder; every other type, including
        /// later iPhone3 variants and no device, gets Books.
        /// </summary>
        public String Books_Folder {
            get { return this.iphone != null && this.iphone.DeviceType.Equals("iPhone3,1") ? "/private/var/root/Media/EBooks" : "/private/var/root/Media/Books"; }
        }

        public String Books_History {
            // A fixed root path, even on a device where Books_Folder picks EBooks.
            get { return "/private/var/root/Media/History"; }
        }

        public String Books_Log {
            // Not rewritten, while TQReaderLog_Folder returns the same file through
            // CheckPathByVersion; on 113 or later firmware the two differ in root versus mobile.
            get { return "/private/var/root/Library/Preferences/tqdigit.iphone.PandaReader.plist"; }
        }

        public String Books_HistoryDB {
            get {
                return "/private/var/mobile/Library/Preferences/PandaReader/history.db";
            }
        }

        public String Rss_Folder {
            get {
                // Always under EBooks, whichever folder Books_Folder chooses.
                return "/private/var/root/Media/EBooks/CalsaDex";
            }
        }

        public String SnapImage {
            // A single fixed file under /tmp, not a folder.
            get { return "/tmp/foo_0.png"; }
        }

        public String ndInstaller_List {
            get { return "/private/var/root/Media/TQINSTALLER/installed.plist"; }
        }

        public String ipa_List {
            get { return "/private/var/mobile/Library/Caches/com.apple.mobile.installation.plist"; }
        }

        public String MyDocuments {
            // The /var/mobile prefix lacks /private, so CheckPathByVersion changes nothing here;
            // the two /private/var/mobile paths that follow are likewise returned unchanged.
            get { return CheckPathByVersion("/var/mobile/Media/MyDocuments"); }
        }

        public String SBPandaHomeThemes_Folder {
            get {
                return CheckPathByVersion("/private/var/mobile/Media/PandaHome/theme/");
            }
        }

        public String SBPandaHomeSetting_Plist {
            get {
                return CheckPathByVersion("/private/var/mobile/Media/PandaHome/theme.plist");
            }
        }

        public String PDF_Folder {
            get {
                return "/private/var/root/Media/PDF";
            }
        }

        //换肤
        public String SummerBoardThemes_Folder {
            get {
                // On 113 or later firmware the /private/var/root/ prefix becomes
                // /private/var/mobile/, and the rest of the path stays the same.
                return CheckPathByVersion("/private/var/root/Library/SummerBoard/Themes");
            }
        }

        //换肤设置文件
        public String SummerBoardSetting_Plist {
            get {
                // Begins with /var/root, not /private/var/root, so the Replace never matches and
                // this stays under /var/root on every firmware, unlike SummerBoardThemes_Folder.
                return CheckPathByVersion("/var/root/Library/Preferences/com.apptapp.SummerBoard.plist");
            }
        }

        public String PXL_DB_Folder {
            get {
                // The PXL getters are fixed root paths with no version rewrite.
                return "/private/var/root/Media/PXL/DB";
            }
        }

        public String PxlPickup_Folder {
            get {
                return "/private/var/root/Media/PXL/Dropoff/PxlPickup";
            }
        }

        public String PXL_App_Plist {
            get {
                return "/private/var/root/Media/PXL/Dropoff/ndapp.pxl";
            }
        }

        public String weDict_Folder {
            get {
                // Rewritten like the other Library folders: /private/var/root/Library/weDict
                // becomes /private/var/mobile/Library/weDict on 113 or later firmware.
                return CheckPathByVersion("/private/var/root/Library/weDict");
            }
        }

        public String VNotes_Folder {
            get {
                return CheckPathByVersion("/private/var/root/Library/Recordings");
            }
        }

        public String TQReaderLog_Folder {
            get {
                // Names a .plist file despite the _Folder suffix, and is the rewritten counterpart
                // of Books_Log.
                return CheckPathByVersion("/private/var/root/Library/Preferences/tqdigit.iphone.PandaReader.plist");
            }
        }

        public String LumaQQ_Folder {
            get {
                return CheckPathByVersion("/private/var/root/Library/LumaQQ");
            }
        }

        public String iCosta_Folder {
            get {
                // Rooted at /Library, outside the tree that gets rewritten.
                return "/Library/iCosta";
            }
        }

        public String Installer_Folder {
            get {
                // Already in the mobile tree, so the version check returns it unchanged.
                return CheckPathByVersion("/private/var/mobile/Library/Installer");
            }
        }

        public String Pxl_SpeakEasy_Folder {
            get {
                // The mobile Documents folder, with a trailing slash; Pxl_SpeakEasy_DB below names
                // a file inside it.
                return "/private/var/mobile/Documents/";
            }
        }

        public String Pxl_SpeakEasy_DB {
            get {
                return "/private/var/mobile/Documents/speakeasydb.sql";
            }
        }

        public String CydiaAppAutoInstallFoler {
            get {
                // Uses /var/root without /private and skips the version check, so it is the same
                // on every firmware.
                return "/var/root/Media/Cydia/AutoInstall";
            }
        }

        public String InstallousAppAutoInstallFoler {
            get {
                return "/var/mobile/Documents/Installous/Downloads";
            }
        }
    }
}

namespace PriviZo.Mobile.iPhone {
    public partial class iPhoneCommonPath {
        /// <summary>
        /// Firmware from 1.1.3 on keeps the user's data under /private/var/mobile instead of /private/var/root.
        /// </summary>
        private string CheckPathByVersion(string path) {
            // Only a /private/var/root/ prefix is swapped; /var/root/... and
            // /private/var/mobile/... strings pass through unchanged. Example:
            // /private/var/root/Library/SMS/sms.db with VersionNumber 113 returns
            // /private/var/mobile/Library/SMS/sms.db, while with 112 or no device it is returned
            // as given.
            if (this.iphone != null && this.iphone.VersionNumber >= 113) {
                return path.Replace("/private/var/root/", "/private/var/mobile/");
            }
            return path;
        }
    }
}
