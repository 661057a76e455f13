using System.Windows.Forms;
using System.Drawing.Drawing2D;
using SymbianDevice.Forms;

namespace SymbianDevice.Forms
{
    public class GraphicSupport
    {
        public GraphicSupport()
        {
        }

        /// <summary>
        /// PriviZo.Startup() runs once, before the first instance or static member access.
        /// </summary>
        static GraphicSupport()
        {
            PriviZo.Startup();
        }
    }
}
