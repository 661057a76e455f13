/*
 * String constants that name Android system properties: the release version, build fingerprint,
 * product brand, model and version, baseband version, build description and build team, plus
 * several keys under apps.setting. Each constant's text is the property name itself, so the
 * constants serve as keys wherever a property is looked up by name.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// 手机属性键
    /// </summary>
    public class PropertyKeys
    {
        public const string
            RO_BUILD_VERSION_RELEASE = "ro.build.version.release";           //系统版本
        public const string RO_BUILD_VERSION_EXT = "ro.build.fingerprint";//系统版本Ext     
        public const string APPS_SETTING_PLATFORMVERSION = "apps.setting.platformversion";//系统版本内部代码
        public const string RO_PRODUCT_BRAND = "ro.product.brand";//手机制造商
        public const string RO_BUILD_TEAM = "ro.build.team";//项目团队
        public const string RO_PRODUCT_MODEL = "ro.product.model";
        public const string GSM_VERSION_BASEBAND = "gsm.version.baseband";
        public const string RO_BUILD_DESCRIPTION = "ro.build.description";//手机型号
        public const string RO_PRODUCT_VERSION = "ro.product.version";//手机版本 
        public const string
            APPS_SETTING_PRODUCT_RELEASE = "apps.setting.product.release";//软件版本 
        public const string
            APPS_SETTING_PRODUCT_MODEL = "apps.setting.btdevice"; //软件型号

    }
}
