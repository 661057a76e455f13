namespace PriviZo.Functions.TorleTo.Properties
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Globalization;
    using System.Resources;
    using System.Runtime.CompilerServices;

    [GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), CompilerGenerated, DebuggerNonUserCode]
    internal class Resources
    {
        private static ResourceManager resourceMan;
        private static CultureInfo resourceCulture;

        internal Resources()
        {
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static ResourceManager ResourceManager { get; }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        internal static CultureInfo Culture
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

        internal static Bitmap Add_SmallIcon { get; }

        internal static Bitmap ajax_loader { get; }

        internal static Bitmap audio { get; }

        internal static Bitmap background_black { get; }

        internal static Bitmap background_empty { get; }

        internal static Bitmap bg_all { get; }

        internal static Bitmap btn_check_buttonless_on { get; }

        internal static Bitmap Button_AlbumList { get; }

        internal static Bitmap Button_AlbumList_Checked { get; }

        internal static Bitmap Button_Details { get; }

        internal static Bitmap Button_Details_Checked { get; }

        internal static Bitmap Button_List { get; }

        internal static Bitmap Button_List_Checked { get; }

        internal static Bitmap Button_Simple { get; }

        internal static Bitmap Button_Simple_Checked { get; }

        internal static Bitmap Buuton_Albums { get; }

        internal static Bitmap Buuton_Albums_d { get; }

        internal static Bitmap Buuton_ConverFlow { get; }

        internal static Bitmap Buuton_ConverFlow_d { get; }

        internal static Bitmap Clear { get; }

        internal static Bitmap Clear_d { get; }

        internal static Bitmap CollegeHd { get; }

        internal static Bitmap DefaultCover { get; }

        internal static Bitmap Del { get; }

        internal static Bitmap Edit { get; }

        internal static Bitmap f_buttonbg { get; }

        internal static Bitmap f_del1 { get; }

        internal static Bitmap f_Install1 { get; }

        internal static Bitmap f_MoveDown1 { get; }

        internal static Bitmap f_MoveUp1 { get; }

        internal static Bitmap f_Start1 { get; }

        internal static Bitmap f_Stop1 { get; }

        internal static Bitmap f_Warning1 { get; }

        internal static string HtmlTorleTo { get; }

        internal static Bitmap icon_91MBA { get; }

        internal static Bitmap icon_iPod { get; }

        internal static Bitmap Item_Selected { get; }

        internal static Bitmap light_bulb { get; }

        internal static Bitmap paste { get; }

        internal static Bitmap paste_d { get; }

        internal static Bitmap personImage { get; }

        internal static Bitmap Remove { get; }

        internal static Bitmap root { get; }

        internal static Bitmap SelectAll { get; }

        internal static Bitmap SelectInv { get; }

        internal static Bitmap SelectNone { get; }

        internal static Bitmap Split_Button { get; }

        internal static Bitmap StatusBar_Background1 { get; }

        internal static Bitmap StatusBar_Background2 { get; }

        internal static Bitmap text { get; }

        internal static Bitmap TipClose { get; }

        internal static Bitmap video { get; }
    }
}
