namespace PriviZo.Functions.Theme.Properties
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("PriviZo.Functions.Theme.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        [global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get
            {
                return resourceCulture;
            }
            set
            {
                resourceCulture = value;
            }
        }

        private static global::System.Drawing.Bitmap GetBitmap(string name)
        {
            object obj = ResourceManager.GetObject(name, resourceCulture);
            return ((global::System.Drawing.Bitmap)(obj));
        }

        internal static global::System.Drawing.Bitmap ajax_loader
        {
            get { return GetBitmap("ajax_loader"); }
        }

        internal static global::System.Drawing.Bitmap bg_all
        {
            get { return GetBitmap("bg_all"); }
        }

        internal static global::System.Drawing.Bitmap BottomPanel_Background
        {
            get { return GetBitmap("BottomPanel_Background"); }
        }

        internal static global::System.Drawing.Bitmap Calculator
        {
            get { return GetBitmap("Calculator"); }
        }

        internal static global::System.Drawing.Bitmap Calendar
        {
            get { return GetBitmap("Calendar"); }
        }

        internal static global::System.Drawing.Bitmap Camera
        {
            get { return GetBitmap("Camera"); }
        }

        internal static global::System.Drawing.Bitmap Clock
        {
            get { return GetBitmap("Clock"); }
        }

        internal static byte[] com_saurik_WinterBoard
        {
            get
            {
                object obj = ResourceManager.GetObject("com_saurik_WinterBoard", resourceCulture);
                return ((byte[])(obj));
            }
        }

        internal static global::System.Drawing.Bitmap icon_Theme
        {
            get { return GetBitmap("icon_Theme"); }
        }

        internal static global::System.Drawing.Bitmap iPod
        {
            get { return GetBitmap("iPod"); }
        }

        internal static global::System.Drawing.Bitmap Item_Selected
        {
            get { return GetBitmap("Item_Selected"); }
        }

        internal static global::System.Drawing.Bitmap iTunes
        {
            get { return GetBitmap("iTunes"); }
        }

        internal static global::System.Drawing.Bitmap Mail
        {
            get { return GetBitmap("Mail"); }
        }

        internal static global::System.Drawing.Bitmap Maps
        {
            get { return GetBitmap("Maps"); }
        }

        internal static global::System.Drawing.Bitmap Notes
        {
            get { return GetBitmap("Notes"); }
        }

        internal static global::System.Drawing.Bitmap Phone
        {
            get { return GetBitmap("Phone"); }
        }

        internal static global::System.Drawing.Bitmap Photos
        {
            get { return GetBitmap("Photos"); }
        }

        internal static global::System.Drawing.Bitmap Safari
        {
            get { return GetBitmap("Safari"); }
        }

        internal static global::System.Drawing.Bitmap SelectAll
        {
            get { return GetBitmap("SelectAll"); }
        }

        internal static global::System.Drawing.Bitmap SelectInv
        {
            get { return GetBitmap("SelectInv"); }
        }

        internal static global::System.Drawing.Bitmap SelectNone
        {
            get { return GetBitmap("SelectNone"); }
        }

        internal static global::System.Drawing.Bitmap Settings
        {
            get { return GetBitmap("Settings"); }
        }

        internal static global::System.Drawing.Bitmap SMB_Text
        {
            get { return GetBitmap("SMB_Text"); }
        }

        internal static global::System.Drawing.Bitmap Stocks
        {
            get { return GetBitmap("Stocks"); }
        }

        internal static global::System.Drawing.Bitmap Text
        {
            get { return GetBitmap("Text"); }
        }

        internal static string ThemeAppInstallTips
        {
            get
            {
                return ResourceManager.GetString("ThemeAppInstallTips", resourceCulture);
            }
        }

        internal static global::System.Drawing.Bitmap upload
        {
            get { return GetBitmap("upload"); }
        }

        internal static global::System.Drawing.Bitmap Weather
        {
            get { return GetBitmap("Weather"); }
        }

        internal static global::System.Drawing.Bitmap YouTube
        {
            get { return GetBitmap("YouTube"); }
        }
    }
}
