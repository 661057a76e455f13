/*
 * Keeps a shared key-to-text table read from a language file. GetInstance(langFile) builds a new
 * instance on every call and replaces the shared one, with an empty table if the file is missing.
 * GetInstance() returns the last instance, or an empty one if none exists yet. GetString returns
 * defaultValue for unknown keys.
 */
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

        // 语言文件: UTF-8, 每行 key=value
        private void InitLangDic(string langFile)
        {
            foreach (string line in System.IO.File.ReadAllLines(langFile, System.Text.Encoding.UTF8))
            {
                int eq = line.IndexOf('=');
                // Lines with no '=', or with '=' first, are skipped, as are lines starting with
                // '#'. A repeated key keeps its last value, and a literal \n becomes a line break,
                // so "title = A\nB" maps to two lines.
                if (eq > 0 && !line.StartsWith("#"))
                {
                    langDic[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim().Replace("\\n", "\n");
                }
            }
        }

        public static LanguageManager GetInstance(string langFile)
        {
            langManager = System.IO.File.Exists(langFile) ? new LanguageManager(langFile) : new LanguageManager();
            return langManager;
        }

        public static LanguageManager GetInstance()
        {
            return langManager ?? (langManager = new LanguageManager());
        }

        public string GetString(string key, string defaultValue)
        {
            string value;
            return langDic.TryGetValue(key, out value) ? value : defaultValue;
        }
    }
}
