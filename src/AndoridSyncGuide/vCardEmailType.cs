/*
 * Upper-case labels for the type of an e-mail entry, in the style of vCard TYPE values. The class
 * holds only these constants and an empty constructor.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// 邮箱类型
    /// </summary>
    public class vCardEmailType
    {      
        public const string Home = "HOME";
        public const string Work = "WORK";
        public const string Other = "OTHER";
        public const string Custom = "CUSTOM";
        public const string Pager = "PAGER";
        public const string Mobile = "MOBILE";
        public vCardEmailType()
		{
		}
    }
}
