/*
 * Part of the course manager. It exposes the course dictionary and offers two SetAttributes
 * overloads that forward to a four-argument form, passing false as the last argument. It also lets
 * the static instance reference be dropped.
 */
namespace PriviZo.Functions.TorleTo
{
    using Nd91.Common.Helper;
    using ndTools;
    using ndFunctions.ndiPod;
    using PublicHelper;
    using System.Collections.Generic;

    public partial class CCourseDataManage
    {
        private string urlGetCourseConfigFile;
        private string postDownloadSuccessInfoUrl;
        private string urlLoginOut;
        public static string configFilePCDirectory;
        private string courseConfigFileNameOnPhone;
        public static string courseDataOldPCDirectory;
        public string courseDataNewPCPath;
        public static string courseiPath;
        public static string nd91MBACoveriPath;
        public static string courseDataiPath;
        private string courseTempPCPath;
        private string courseCoverFileNameOnPhone;
        private Dictionary<string, CCourse> m_LstCourse = new Dictionary<string, CCourse>();
        private static CCourseDataManage instance;
        private static readonly object locker;

        public Dictionary<string, CCourse> LstCourse
        {
            get
            {
                return this.m_LstCourse;
            }
        }

        public string SetAttributes(int MediaName, string filelist, string att)
        {
            return this.SetAttributes(MediaName, filelist, att, false);
        }

        /// <summary>
        /// Both overloads pass false, so a caller that needs true as the last argument must call
        /// the four-argument overload directly.
        /// </summary>
        public string SetAttributes(int MediaName, List<string> filelist, string att)
        {
            return this.SetAttributes(MediaName, filelist, att, false);
        }

        /// <summary>
        /// Only clears the static instance field. The null check just skips the assignment when
        /// nothing is held, so a second call does nothing.
        /// </summary>
        public static void ClearDataCache()
        {
            if (instance != null)
            {
                instance = null;
            }
        }
    }
}
