/*
 * Holds parsed cards in the public untyped alVcard list, which starts empty. The constructor sets
 * a regular-expression alternation of vCard property names and prefixes.
 */
using System.Collections;

namespace PriviZo.Functions.AddressBook.vCard21
{
	/// <summary>
	/// 一张vCard标准名片
	/// </summary>
    public class vCard
    {
        /// <summary>
        /// 存放vCard标准名片的ArrayList
        /// </summary>
        public ArrayList alVcard = new ArrayList();

        private string regexFilter = string.Empty;

        public vCard()
        {
            regexFilter = "X-|item|FN|N:|NICKNAME|PHOTO|BDAY|ADR|LABEL|TEL|EMAIL|MAILER|TZ|GEO|TITLE|ROLE|LOGO|AGENT|ORG|CATEGORIES|NOTE|PRODID|REV|SORT-STRING|SOUND|URL|UID|VERSION|CLASS|KEY|SOURCE|NAME|PROFILE|BEGIN|END";
        }
    }
}
