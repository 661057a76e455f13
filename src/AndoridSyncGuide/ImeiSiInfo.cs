/*
 * Carries one identifier value and a flag saying which of two kinds it is, true meaning IMEI per
 * the field's comment. Both properties are write-only.
 */
namespace AndoridSyncGuide
{
    /// <summary>
    /// IMEISI类
    /// </summary>
    public class ImeiSiInfo:IStreamData
    {
        /// <summary>
        /// true:Imei false:SI
        /// </summary>
        private bool imeiOrSi;

        private string valueStr;

        public string ValueStr
        {
            set { valueStr = value; }
        }

        public bool ImeiOrSi
        {
            set { imeiOrSi = value; }
        }

    }
}
