/*
 * Names four repositories, each with a server, a display name and a tip text, reached through the
 * static properties Apple, Cydia, Local and ND. The static constructor calls
 * InitializeRepositories before any member of the type is first used, and the private constructor
 * lets only this class create instances.
 */
namespace PriviZo.Functions.SHSH.SHSHRepo
{
    public partial class Repo
    {
        
        private static PriviZo.Functions.SHSH.SHSHRepo.Repo apple;
        
        private static PriviZo.Functions.SHSH.SHSHRepo.Repo cydia;
        
        private static PriviZo.Functions.SHSH.SHSHRepo.Repo local;
        
        private static PriviZo.Functions.SHSH.SHSHRepo.Repo nd;
        
        public string Server;
        
        public string DisplayName;
        
        public string TipText;

        static Repo()
        {
            InitializeRepositories();
        }

        /// <summary>
        /// Private, so callers can't add repositories; the three fields stay public and writable
        /// after creation.
        /// </summary>
        private Repo(string server, string displayName, string tipText)
        {
            Server = server;
            DisplayName = displayName;
            TipText = tipText;
        }
        
        public static PriviZo.Functions.SHSH.SHSHRepo.Repo Apple {
            get { return apple; }
        }

        public static PriviZo.Functions.SHSH.SHSHRepo.Repo Cydia
        {
            get { return cydia; }
        }

        public static PriviZo.Functions.SHSH.SHSHRepo.Repo Local
        {
            get { return local; }
        }

        public static PriviZo.Functions.SHSH.SHSHRepo.Repo ND
        {
            get { return nd; }
        }
    }
}
