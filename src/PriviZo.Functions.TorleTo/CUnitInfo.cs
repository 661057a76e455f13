/*
 * Describes one unit of a course as a plain property bag: identifiers, sizes, times, two download
 * addresses, three paths, and read and on-device flags. Strings start empty, numbers at zero,
 * dates at DateTime.MinValue and HasRead at the string "0". A unit can be pointed at its owning
 * CCourse only through a write-only property, so this class keeps the link but offers no way to
 * read it back.
 */
namespace PriviZo.Functions.TorleTo
{
    using System;

    public class CUnitInfo
    {
        private string m_UnitID = string.Empty;
        private string m_UnitResID = string.Empty;
        private string m_UnitName = string.Empty;
        private long m_FileSize;
        private long m_UnitTime;
        private DateTime m_UploadTime;
        private string m_DownloadUrl = string.Empty;
        /// <summary>
        /// A second download address kept next to DownloadUrl. Nothing in this class chooses
        /// between the two, so that choice lies with callers.
        /// </summary>
        private string m_DownloadUrl2 = string.Empty;
        private string m_UnitDesc = string.Empty;
        /// <summary>
        /// Stored as a double, while CCourse keeps its price as a string. The two are never
        /// converted into each other here.
        /// </summary>
        private double m_UnitRealPrice;
        /// <summary>
        /// PCPath, PCZipPath and iPath are independent fields, and setting one never updates the
        /// others.
        /// </summary>
        private string m_PCPath = string.Empty;
        private string m_PCZipPath = string.Empty;
        private string m_iPath = string.Empty;
        private bool m_HasOnPhone;
        /// <summary>
        /// The read state is a string rather than a bool and starts at "0". Any other value is
        /// stored as given, with no check.
        /// </summary>
        private string m_HasRead = "0";
        private CCourse m_Course;
        /// <summary>
        /// Stays DateTime.MinValue until a caller stores a completion time, so that value here
        /// means no time has been recorded.
        /// </summary>
        private DateTime m_DownloadCompleteTime;

        public string UnitID
        {
            get
            {
                return this.m_UnitID;
            }
            set
            {
                this.m_UnitID = value;
            }
        }

        public string UnitResID
        {
            get
            {
                return this.m_UnitResID;
            }
            set
            {
                this.m_UnitResID = value;
            }
        }

        public string UnitName
        {
            get
            {
                return this.m_UnitName;
            }
            set
            {
                this.m_UnitName = value;
            }
        }

        public long FileSize
        {
            get
            {
                return this.m_FileSize;
            }
            set
            {
                this.m_FileSize = value;
            }
        }

        public long UnitTime
        {
            get
            {
                return this.m_UnitTime;
            }
            set
            {
                this.m_UnitTime = value;
            }
        }

        public DateTime UploadTime
        {
            get
            {
                return this.m_UploadTime;
            }
            set
            {
                this.m_UploadTime = value;
            }
        }

        public string DownloadUrl
        {
            get
            {
                return this.m_DownloadUrl;
            }
            set
            {
                this.m_DownloadUrl = value;
            }
        }

        public string DownloadUrl2
        {
            get
            {
                return this.m_DownloadUrl2;
            }
            set
            {
                this.m_DownloadUrl2 = value;
            }
        }

        public string UnitDesc
        {
            get
            {
                return this.m_UnitDesc;
            }
            set
            {
                this.m_UnitDesc = value;
            }
        }

        public double UnitRealPrice
        {
            get
            {
                return this.m_UnitRealPrice;
            }
            set
            {
                this.m_UnitRealPrice = value;
            }
        }

        public string PCPath
        {
            get
            {
                return this.m_PCPath;
            }
            set
            {
                this.m_PCPath = value;
            }
        }

        public string PCZipPath
        {
            get
            {
                return this.m_PCZipPath;
            }
            set
            {
                this.m_PCZipPath = value;
            }
        }

        public string iPath
        {
            get
            {
                return this.m_iPath;
            }
            set
            {
                this.m_iPath = value;
            }
        }

        public bool HasOnPhone
        {
            get
            {
                return this.m_HasOnPhone;
            }
            set
            {
                this.m_HasOnPhone = value;
            }
        }

        public string HasRead
        {
            get
            {
                return this.m_HasRead;
            }
            set
            {
                this.m_HasRead = value;
            }
        }

        /// <summary>
        /// Setting this does not add the unit to the course's LstUnit dictionary. A caller that
        /// wants both the back-link and the dictionary entry must set each one.
        /// </summary>
        public CCourse Course
        {
            set
            {
                this.m_Course = value;
            }
        }

        public DateTime DownloadCompleteTime
        {
            get
            {
                return this.m_DownloadCompleteTime;
            }
            set
            {
                this.m_DownloadCompleteTime = value;
            }
        }
    }
}
