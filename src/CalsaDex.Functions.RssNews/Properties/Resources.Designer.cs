namespace CalsaDex.Functions.RssNews.Properties
{
    [global::System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCode]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal Resources()
        {
        }

        [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("CalsaDex.Functions.RssNews.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Drawing.Bitmap Item_Selected
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Item_Selected", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap SelectInv
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("SelectInv", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap SelectNone
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("SelectNone", resourceCulture); }
        }
    }
}
