namespace SymbianDevice.Properties
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        internal Resources()
        {
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("SymbianDevice.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            set
            {
                resourceCulture = value;
            }
        }

        internal static global::System.Drawing.Bitmap android_background_white
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("android_background_white", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap android_btn
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("android_btn", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap android_btn_d
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("android_btn_d", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap android_btn_h
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("android_btn_h", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap BottomPanel_Background
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("BottomPanel_Background", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap button2
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("button2", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap button2_d
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("button2_d", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap button2_h
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("button2_h", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap ButtonBackground
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("ButtonBackground", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap ExportData
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("ExportData", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap iphone_background_white
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("iphone_background_white", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap iphone_btn
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("iphone_btn", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap iphone_btn_d
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("iphone_btn_d", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap iphone_btn_h
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("iphone_btn_h", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Item_Selected
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Item_Selected", resourceCulture); }
        }

        internal static byte[] ndSuite
        {
            get { return (byte[])ResourceManager.GetObject("ndSuite", resourceCulture); }
        }

        internal static byte[] ndSuite_2nd
        {
            get { return (byte[])ResourceManager.GetObject("ndSuite_2nd", resourceCulture); }
        }

        internal static byte[] ndSuite_mr
        {
            get { return (byte[])ResourceManager.GetObject("ndSuite_mr", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap nokia
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("nokia", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap nokiaoff
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("nokiaoff", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap SelectAll
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("SelectAll", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap SelectInv
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("SelectInv", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap SelectNone
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("SelectNone", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Statue_Connect
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Statue_Connect", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Symbian_Backup_finish
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Symbian_Backup_finish", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap wm_background_white
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("wm_background_white", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap wm_btn
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("wm_btn", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap wm_btn_d
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("wm_btn_d", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap wm_btn_h
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("wm_btn_h", resourceCulture); }
        }
    }
}
