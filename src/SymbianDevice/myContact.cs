/*
 * Holds one contact's fields as string properties, plus a change state, an object id, picture
 * bytes and a caller tag. The change state, id, picture and tag are set-only and start as
 * UnModified, 0, null and null. Most contact fields are ordinary read-write auto-properties; a few
 * are get-only or have setters that drop the value.
 */
using System.Collections;

namespace SymbianDevice
{
	public class myContact
	{
        private Hashtable currentFileds = new Hashtable();
        /// <summary>
        /// Starts UnModified; only the ChangeState setter changes it.
        /// </summary>
        private ChangeMode changeMode = ChangeMode.UnModified;
        public ChangeMode ChangeState
        {
            set { changeMode = value; }
        }
        private int oid = 0;
        public int OID
        {
            set { oid = value; }
        }

        private byte[] picture;
        public byte[] Picture
        {
            set { picture = value; }
        }
        private object tag;
        public object Tag
        {
            set { tag = value; }
        }
        /// <summary>
        /// Get-only auto-properties such as FileAs, BusinessAddress, HomeAddress, OtherAddress and
        /// MultiMobileTelephoneNumber can be assigned only in a constructor of this class, and none
        /// is declared, so they always read null.
        /// </summary>
        public string FileAs { get; }//custom
        public string TelephoneNumber { get; set; }
        public string MobileTelephoneNumber { get; set; }
        public string CompanyName { get; set; }
        public string BusinessAddressCity { get; set; }
        public string BusinessAddressCountry { get; set; }
        public string BusinessAddressState { get; set; }
        public string BusinessAddressStreet { get; set; }
        public string BusinessEmailAddress { get; set; }
        public string BusinessAddressPostalCode { get; set; }
        public string HomeAddressCountry { get; set; }
        public string HomeAddressPostalCode { get; set; }
        public string HomeAddressState { get; set; }
        public string HomeAddressStreet { get; set; }
        public string HomeEmailAddress { get; set; }
       
        public string HomeAddressCity { get; set; }
        public string BusinessTelephoneNumber { get; set; }
        public string HomeTelephoneNumber { get; set; }
        /// <summary>
        /// The empty setter throws the value away, so Categories, Birthday and OfficeLocation
        /// accept assignments but keep nothing and cannot be read.
        /// </summary>
        public string Categories { set { } } //not
        public string AssistantName { get; set; }
        public string AssistantTelephoneNumber { get; set; }
        public string Birthday { set { } }
        public string Body { get; set; }
        public string BusinessAddress { get; } 
        public string BusinessFaxNumber { get; set; }
        public string WebPage { get; set; }
        public string CarTelephoneNumber { get; set; }
        public string Children { get; set; }
        public string Department { get; set; }
        public string EmailAddress { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string HomeAddress { get; }//custom
        public string JobTitle { get; set; }
        public string MailingAddressCity { get; set; }
        public string MailingAddressState { get; set; }
        public string MailingAddressStreet { get; set; }
        public string NickName { get; set; }
        public string OfficeLocation { set { } }//not
        public string OtherAddress { get; }//custom
        public string PagerNumber { get; set; }
        public string RadioTelephoneNumber { get; set; }
        public string Spouse { get; set; }
        /// <summary>
        /// An array-typed get-only property that, like the other get-only ones, reads null, so
        /// callers must check it before indexing.
        /// </summary>
        public string[] MultiMobileTelephoneNumber { get; }//custom
	}
}
