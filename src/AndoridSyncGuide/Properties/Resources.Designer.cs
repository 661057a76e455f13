namespace AndoridSyncGuide.Properties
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

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (object.ReferenceEquals(resourceMan, null))
                {
                    resourceMan = new global::System.Resources.ResourceManager("AndoridSyncGuide.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture
        {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }

        internal static global::System.Drawing.Bitmap Add_Device_Icon3
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Add_Device_Icon3", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Add_Device_Icon4
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Add_Device_Icon4", resourceCulture); }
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

        internal static global::System.Drawing.Bitmap android_connected
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("android_connected", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Audio_Select_Background
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Audio_Select_Background", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Back_Music
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Back_Music", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_cancel_all_down
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_cancel_all_down", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_cancel_all_hover
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_cancel_all_hover", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_cancel_all_normal
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_cancel_all_normal", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_Export_blue
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_Export_blue", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_Export_blue_p
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_Export_blue_p", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_reverse_down
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_reverse_down", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_reverse_hover
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_reverse_hover", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_reverse_normal
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_reverse_normal", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_select_all_down
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_select_all_down", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_select_all_hover
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_select_all_hover", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btn_select_all_normal
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btn_select_all_normal", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap btnCancelNormal
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("btnCancelNormal", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap dev_box_l
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("dev_box_l", resourceCulture); }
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

        internal static global::System.Drawing.Bitmap loading_wheel
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("loading_wheel", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap Main_Backgroud
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("Main_Backgroud", resourceCulture); }
        }

        internal static global::System.Drawing.Bitmap share_record_icon_normal
        {
            get { return (global::System.Drawing.Bitmap)ResourceManager.GetObject("share_record_icon_normal", resourceCulture); }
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
