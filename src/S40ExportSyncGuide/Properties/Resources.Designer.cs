namespace S40ExportSyncGuide.Properties
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("S40ExportSyncGuide.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        private static global::System.Drawing.Bitmap GetBitmap(string name)
        {
            object obj = ResourceManager.GetObject(name, resourceCulture);
            return ((global::System.Drawing.Bitmap)(obj));
        }

        internal static global::System.Drawing.Bitmap android_background_white
        {
            get { return GetBitmap("android_background_white"); }
        }

        internal static global::System.Drawing.Bitmap android_btn
        {
            get { return GetBitmap("android_btn"); }
        }

        internal static global::System.Drawing.Bitmap android_btn_d
        {
            get { return GetBitmap("android_btn_d"); }
        }

        internal static global::System.Drawing.Bitmap android_btn_h
        {
            get { return GetBitmap("android_btn_h"); }
        }

        internal static global::System.Drawing.Bitmap BottomPanel_Background
        {
            get { return GetBitmap("BottomPanel_Background"); }
        }

        internal static global::System.Drawing.Bitmap button2
        {
            get { return GetBitmap("button2"); }
        }

        internal static global::System.Drawing.Bitmap button2_d
        {
            get { return GetBitmap("button2_d"); }
        }

        internal static global::System.Drawing.Bitmap button2_h
        {
            get { return GetBitmap("button2_h"); }
        }

        internal static global::System.Drawing.Bitmap ButtonBackground
        {
            get { return GetBitmap("ButtonBackground"); }
        }

        internal static global::System.Drawing.Bitmap connected
        {
            get { return GetBitmap("connected"); }
        }

        internal static global::System.Drawing.Bitmap disconnect
        {
            get { return GetBitmap("disconnect"); }
        }

        internal static global::System.Drawing.Bitmap ExportData
        {
            get { return GetBitmap("ExportData"); }
        }

        internal static global::System.Drawing.Bitmap iphone_background_white
        {
            get { return GetBitmap("iphone_background_white"); }
        }

        internal static global::System.Drawing.Bitmap iphone_btn
        {
            get { return GetBitmap("iphone_btn"); }
        }

        internal static global::System.Drawing.Bitmap iphone_btn_d
        {
            get { return GetBitmap("iphone_btn_d"); }
        }

        internal static global::System.Drawing.Bitmap iphone_btn_h
        {
            get { return GetBitmap("iphone_btn_h"); }
        }

        internal static global::System.Drawing.Bitmap Item_Selected
        {
            get { return GetBitmap("Item_Selected"); }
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

        internal static global::System.Drawing.Bitmap wm_background_white
        {
            get { return GetBitmap("wm_background_white"); }
        }

        internal static global::System.Drawing.Bitmap wm_btn
        {
            get { return GetBitmap("wm_btn"); }
        }

        internal static global::System.Drawing.Bitmap wm_btn_d
        {
            get { return GetBitmap("wm_btn_d"); }
        }

        internal static global::System.Drawing.Bitmap wm_btn_h
        {
            get { return GetBitmap("wm_btn_h"); }
        }
    }
}
