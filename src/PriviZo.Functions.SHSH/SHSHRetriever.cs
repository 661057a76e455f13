/*
 * Declares two internal classes with no behaviour: one holds a flag, a text value and a read-only
 * flag property; the other has only a private constructor.
 */
namespace PriviZo.Functions.SHSH
{
    using System.Windows.Forms;
    using PriviZo.Functions.SHSH.Properties;
    
    internal class SHSHRetriever
    {
        
        private bool isHWIphone4;
        
        private string userAppdate;
        
        private bool IsHWiPhone4
        {
            get;
        }
    }

    internal class HttpWraper
    {
        /// <summary>
        /// Being the only constructor, this keeps any code outside HttpWraper from creating
        /// instances.
        /// </summary>
        private HttpWraper() { }
    }

}
