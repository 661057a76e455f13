/*
 * Defines serializable transfer objects for one contact. TransferContactDTO groups a person, a
 * list of properties and a list of addresses. The person, property and address classes each extend
 * a base DTO and add their own private fields behind set-only properties. Because the classes are
 * marked Serializable, binary serialization carries those private fields even though no getter
 * exposes them.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using ndPDIWrapper;
using System.Drawing.Imaging;
using System.Security.Cryptography;
using SymbianDevice.Utils;
using SymbianDevice;
using System.Data.SQLite;
using Nokia.OTABackup;
namespace SymbianDevice
{
    /// <summary>
    /// Serializable lets the formatter copy private fields, which is how m_ContactId and m_person
    /// travel, since neither has a getter.
    /// </summary>
    [Serializable]
    public class TransferContactDTO
    {
        public string ContactId
        {
            set { m_ContactId = value; }

        }
        /// <summary>
        /// Set-only; a caller may replace the blank person the constructor creates, including with
        /// null.
        /// </summary>
        public TransferPersonDTO Person
        {
            set { m_person = value; }
        }

        /// <summary>
        /// Get-only; callers fill the list in place with Add rather than replacing it.
        /// </summary>
        public List<TransferPropertyDTO> PropertyList
        {
            get { return m_propertyList; }
        }
        public List<TransferAddressDTO> AddressList
        {
            get { return m_addressList; }
        }
        private string m_ContactId;   
        private TransferPersonDTO m_person = null;  
        private List<TransferPropertyDTO> m_propertyList = null;
        /// <summary>
        /// The constructor assigns a fresh list over this one, so each new contact ends up with
        /// empty, non-null lists and a blank person.
        /// </summary>
        private List<TransferAddressDTO> m_addressList = new List<TransferAddressDTO>();
        public TransferContactDTO()
        {
            m_person = new TransferPersonDTO();
            m_propertyList = new List<TransferPropertyDTO>();
            m_addressList = new List<TransferAddressDTO>();
        }
    }

    [Serializable]
    public class TransferPersonDTO : PersonDTO
    {      
        /// <summary>
        /// Starts at -1 until UID is set; the strings start empty rather than null.
        /// </summary>
        private int m_ID = -1;
        private string m_groupName = string.Empty;
        private string m_firstName = string.Empty;
        private string m_lastName = string.Empty;
        private string m_middleName = string.Empty;
        private string m_nickName = string.Empty;
        private string m_suffix = string.Empty;
        private string m_prefix = string.Empty;
        private string m_organization = string.Empty;
        private string m_department = string.Empty;
        private string m_jobTitle = string.Empty;
        private string m_note = string.Empty;
        /// <summary>
        /// Nullable, so a person without a birthday or timestamps keeps null here instead of a
        /// placeholder date.
        /// </summary>
        private DateTime? m_birthday = null;
        private DateTime? m_creationTime = null;
        private DateTime? m_lastModificationTime = null;
        /// <summary>
        /// UID writes m_ID; the property and the field have different names.
        /// </summary>
        public int UID
        {
            set { m_ID = value; }
        }
        public string GroupName
        {
            set { m_groupName = value; }
        }
        public string FirstName
        {
            set { m_firstName = value; }
        }
        public string LastName
        {
            set { m_lastName = value; }
        }
        public string MiddleName
        {
            set { m_middleName = value; }
        }
        public string NickName
        {
            set { m_nickName = value; }
        }
        public string Suffix
        {
            set { m_suffix = value; }
        }
        public string Prefix
        {
            set { m_prefix = value; }
        }
        public string Organization
        {
            set { m_organization = value; }
        }
        public string Department
        {
            set { m_department = value; }
        }
        public string JobTitle
        {
            set { m_jobTitle = value; }
        }
        public string Note
        {
            set { m_note = value; }
        }
        public DateTime? Birthday
        {
            set { m_birthday = value; }
        }
        public DateTime? CreationTime
        {
            set 
            {
                m_creationTime = value;
            }
        }
        public DateTime? LastModificationTime
        {
            set 
            {            
                m_lastModificationTime = value;
            }
        }
    }

    [Serializable]
    public class TransferPropertyDTO : PropertyDTO
    {
        /// <summary>
        /// Starts at -1 until UID is set.
        /// </summary>
        private int m_UID = -1;
        /// <summary>
        /// NdProperty and Label are stored as plain ints, and LabelText holds a text label beside
        /// the numeric one.
        /// </summary>
        private int m_property = 0;
        private int m_label = 0;
        private string m_labelText = string.Empty;
        private string m_value = string.Empty;

        public int UID
        {
            set { m_UID = value; }
        }
        public int NdProperty
        {
            set { m_property = value; }
        }
        public int Label
        {
            set { m_label = value; }
        }
        public string LabelText
        {
            set { m_labelText = value; }
        }
        public string Value
        {
            set { m_value = value; }
        }
    }

    [Serializable]
    public class TransferAddressDTO : AddressDTO
    {
        /// <summary>
        /// Uses the same -1, 0 and empty-string starting values as TransferPropertyDTO, plus the
        /// address parts; Detail writes m_Detail, which is also empty by default.
        /// </summary>
        private int m_UID = -1;
        private int m_property = 0;
        private int m_label = 0;
        private string m_labelText = string.Empty;
        private string m_street = string.Empty;
        private string m_state = string.Empty;
        private string m_zip = string.Empty;
        private string m_city = string.Empty;
        private string m_countryCode = string.Empty;
        private string m_country = string.Empty;
        private string m_Detail = string.Empty;

        public int UID
        {
            set { m_UID = value; }
        }
        public int NdProperty
        {
            set { m_property = value; }
        }
        public int Label
        {
            set { m_label = value; }
        }
        public string LabelText
        {
            set { m_labelText = value; }
        }
        public string Street
        {
            set { m_street = value; }
        }
        public string State
        {
            set { m_state = value; }
        }
        public string Zip
        {
            set { m_zip = value; }
        }
        public string City
        {
            set { m_city = value; }
        }
        public string CountryCode
        {
            set { m_countryCode = value; }
        }
        public string Country
        {
            set { m_country = value; }
        }

        public string Detail
        {
            set { m_Detail = value; }
        }
    }

    /// <summary>
    /// Declares no members.
    /// </summary>
    public class SQLiteClass
    {

    }
}
