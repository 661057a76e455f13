/*
 * Holds the data of one course as plain get/set properties over private fields, with no validation
 * or logic of its own. Every string field starts as an empty string, the dates start at
 * DateTime.MinValue, the size at zero and HasOnPhone at false, so a freshly built instance reads
 * as blank rather than null. Its units are held in a dictionary keyed by string. The instance
 * creates that dictionary itself and exposes it only through a getter, so callers fill it by
 * adding entries to that same dictionary.
 */
namespace PriviZo.Functions.TorleTo
{
    using System;
    using System.Collections.Generic;

    public class CCourse
    {
        private string m_SerialID = string.Empty;
        private string m_SerialName = string.Empty;
        private long m_CourseFileSize;
        private string m_CourseID = string.Empty;
        private string m_CourseName = string.Empty;
        /// <summary>
        /// The price is kept as a string, unlike the unit price in CUnitInfo, which is a double, so
        /// any arithmetic on it needs a parse first.
        /// </summary>
        private string m_CourseRealPrice = string.Empty;
        private string m_CourseResID = string.Empty;
        private string m_CourseURL = string.Empty;
        private string m_Introduction = string.Empty;
        private string m_PictureUrl = string.Empty;
        private string m_SerialResID = string.Empty;
        private string m_SerialType = string.Empty;
        private string m_SerialURL = string.Empty;
        private string m_Teacher = string.Empty;
        /// <summary>
        /// Created once with the object and never replaced, since LstUnit has no setter. Each new
        /// CCourse therefore starts with its own empty dictionary, and entries are only ever added,
        /// removed or cleared on this one instance.
        /// </summary>
        private Dictionary<string, CUnitInfo> m_LstUnit = new Dictionary<string, CUnitInfo>();
        private string m_ipath = string.Empty;
        private string m_CourseType = string.Empty;
        /// <summary>
        /// These three DateTime fields are never assigned here, so until a caller sets them they
        /// hold default(DateTime), which is DateTime.MinValue. Any comparison against them sees
        /// that value while they are unset.
        /// </summary>
        private DateTime m_BeginTime;
        private DateTime m_DeathTime;
        private DateTime m_ServerCurrentTime;
        private bool m_HasOnPhone;

        public string SerialID
        {
            get
            {
                return this.m_SerialID;
            }
            // Like every setter in this class, it stores the value exactly as given. Passing null
            // replaces the empty-string default with null, so readers cannot rely on the strings
            // never being null.
            set
            {
                this.m_SerialID = value;
            }
        }

        public string SerialName
        {
            get
            {
                return this.m_SerialName;
            }
            set
            {
                this.m_SerialName = value;
            }
        }

        public long CourseFileSize
        {
            get
            {
                return this.m_CourseFileSize;
            }
            set
            {
                this.m_CourseFileSize = value;
            }
        }

        public string CourseID
        {
            get
            {
                return this.m_CourseID;
            }
            set
            {
                this.m_CourseID = value;
            }
        }

        public string CourseName
        {
            get
            {
                return this.m_CourseName;
            }
            set
            {
                this.m_CourseName = value;
            }
        }

        public string CourseRealPrice
        {
            get
            {
                return this.m_CourseRealPrice;
            }
            set
            {
                this.m_CourseRealPrice = value;
            }
        }

        public string CourseResID
        {
            get
            {
                return this.m_CourseResID;
            }
            set
            {
                this.m_CourseResID = value;
            }
        }

        public string CourseURL
        {
            get
            {
                return this.m_CourseURL;
            }
            set
            {
                this.m_CourseURL = value;
            }
        }

        public string Introduction
        {
            get
            {
                return this.m_Introduction;
            }
            set
            {
                this.m_Introduction = value;
            }
        }

        public string PictureUrl
        {
            get
            {
                return this.m_PictureUrl;
            }
            set
            {
                this.m_PictureUrl = value;
            }
        }

        public string SerialResID
        {
            get
            {
                return this.m_SerialResID;
            }
            set
            {
                this.m_SerialResID = value;
            }
        }

        public string SerialType
        {
            get
            {
                return this.m_SerialType;
            }
            set
            {
                this.m_SerialType = value;
            }
        }

        public string SerialURL
        {
            get
            {
                return this.m_SerialURL;
            }
            set
            {
                this.m_SerialURL = value;
            }
        }

        public string Teacher
        {
            get
            {
                return this.m_Teacher;
            }
            set
            {
                this.m_Teacher = value;
            }
        }

        /// <summary>
        /// Returns the course's own dictionary, not a copy, so changes made through this reference
        /// change the course itself.
        /// </summary>
        public Dictionary<string, CUnitInfo> LstUnit
        {
            get
            {
                return this.m_LstUnit;
            }
        }

        /// <summary>
        /// Kept separately from CourseURL and SerialURL. Nothing here derives one of these values
        /// from another, so each must be set on its own.
        /// </summary>
        public string iPath
        {
            get
            {
                return this.m_ipath;
            }
            set
            {
                this.m_ipath = value;
            }
        }

        public string CourseType
        {
            get
            {
                return this.m_CourseType;
            }
            set
            {
                this.m_CourseType = value;
            }
        }

        public DateTime BeginTime
        {
            get
            {
                return this.m_BeginTime;
            }
            set
            {
                this.m_BeginTime = value;
            }
        }

        public DateTime DeathTime
        {
            get
            {
                return this.m_DeathTime;
            }
            set
            {
                this.m_DeathTime = value;
            }
        }

        public DateTime ServerCurrentTime
        {
            get
            {
                return this.m_ServerCurrentTime;
            }
            set
            {
                this.m_ServerCurrentTime = value;
            }
        }

        /// <summary>
        /// Starts false and changes only when a caller sets it. CUnitInfo has its own HasOnPhone
        /// flag, and nothing here keeps the course flag and the unit flags in step.
        /// </summary>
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
    }
}
