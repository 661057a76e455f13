using System.Collections.Generic;

namespace SymbianDevice.Utils
{
    public partial class LanguageManager
    {
        /// <summary>
        /// The shared instance. The constructors are private, so it can only be created inside this
        /// class.
        /// </summary>
        private static LanguageManager langManager = null;
        private Dictionary<string, string> langDic = new Dictionary<string, string>();

        private LanguageManager()
        { }
        /// <summary>
        /// Fills the lookup table from the given language file when the object is created.
        /// </summary>
        private LanguageManager(string langFile)
        {
            InitLangDic(langFile);
        }
    }
}
