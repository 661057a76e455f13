/*
 * Holds skin settings for a form: button images for each mouse state, background, adornment and
 * title images, the title position, text and border colours, paddings, corner radius and button
 * height. Only the three button images and the background can be read back. The other settings can
 * only be set, and each is kept in a private field. Both constructors with arguments fill the
 * background, the button images and the text colour, and the second one also sets the background
 * padding.
 */
using System.Drawing;
using System.Windows.Forms;

namespace S40ExportSyncGuide
{
    /// <summary>
    /// Skin settings for the form; every property is write-only.
    /// </summary>
    public class ResourceInfo
    {
        private Color textColor;
        /// <summary>
        /// Set through BackgroundSpliter or the second constructor, otherwise it stays an all-zero
        /// Padding.
        /// </summary>
        private System.Windows.Forms.Padding mBackgroundSpliter;
        // 按钮的间距
        private System.Windows.Forms.Padding buttonPading;
        
        /// <summary>
        /// No constructor sets this, so it stays 0 until FormRadius is assigned.
        /// </summary>
        private int formRadius; 

        private Image background;
        // 按钮的相关图像
        private Image imageMouseLeave;
        private Image imageMouseDown;
        private Image imageMouseHover;

        // 装饰状态的图像
        private Image adorn;
        private Image mainTitle;
        private Point ptTitle;

        private Color borderColor;

        public Image ImageMouseHover
        {
            get { return imageMouseHover; }
            set { imageMouseHover = value; }
        }

        public Image ImageMouseDown
        {
            get { return imageMouseDown; }
            set { imageMouseDown = value; }
        }

        public Image ImageMouseLeave
        {
            get { return imageMouseLeave; }
            set { imageMouseLeave = value; }
        }


        public Color TextColor
        {
            set { textColor = value; }
        }
        public Image Background
        {
            get { return background; }
            set { background = value; }
        }
        public Padding BackgroundSpliter
        {
            set { mBackgroundSpliter = value; }
        }
        public Image ImageNormalAdorn
        {
            set { adorn = value; }
        }
        public Image MainTitle
        {
            set { mainTitle = value; }
        }
        public Point MainTitleLocation
        {
            set { ptTitle = value; }
        }
        public Color BorderColor
        {
            set { borderColor = value; }
        }
        public Padding ButtonSpliter
        {
            set { buttonPading = value; }
        }
        /// <summary>
        /// Stays 0 until ButtonHeight is assigned.
        /// </summary>
        private int buttonHeight = 0;
        public int ButtonHeight
        {
            set { buttonHeight = value; }
        }
        public int FormRadius
        {
            set { formRadius = value; }
        }
        /// <summary>
        /// Leaves every field at its default: null images, Color.Empty colours, and zero paddings,
        /// point and numbers.
        /// </summary>
        public ResourceInfo()
        {
            
        }
        /// <summary>
        /// Each argument goes to the field of the same name, whatever the order of the assignments.
        /// Settings not passed in keep their defaults.
        /// </summary>
        public ResourceInfo(Image background, Image imageMouseLeave, Image imageMouseDown, Image imageMouseHover,
        System.Drawing.Color textColor)
            : this()
        {
            this.background = background;
            this.imageMouseDown = imageMouseDown;
            this.imageMouseHover = imageMouseHover;
            this.imageMouseLeave = imageMouseLeave;
            this.textColor = textColor;
        }
        
        /// <summary>
        /// Sets the same fields as the constructor above, plus the background splitter padding.
        /// </summary>
        public ResourceInfo(Image background, Image imageMouseLeave, Image imageMouseDown, Image imageMouseHover,
        System.Drawing.Color textColor, System.Windows.Forms.Padding backPadding)
            : this()
        {
            this.background = background;
            this.imageMouseDown = imageMouseDown;
            this.imageMouseHover = imageMouseHover;
            this.imageMouseLeave = imageMouseLeave;
            this.textColor = textColor;

            // Goes through the BackgroundSpliter setter, which stores the value in
            // mBackgroundSpliter.
            this.BackgroundSpliter = backPadding;
        }
    }
}
