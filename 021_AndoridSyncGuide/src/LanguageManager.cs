using System.Collections.Generic;

namespace AndoridSyncGuide
{
    public partial class LanguageManager
    {
        private static LanguageManager langManager = null;
        private Dictionary<string, string> langDic = new Dictionary<string, string>();
       
        /// <summary>
        /// Fills the lookup table from the given language file.
        /// </summary>
        private LanguageManager(string langFile)
        {
            InitLangDic(langFile);
        }

        private LanguageManager()
        {
        }
    }
}
