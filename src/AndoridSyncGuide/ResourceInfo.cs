/*
 * Bundles the images, colors, paddings and sizes a skinned form uses to draw itself. Only the
 * three mouse-state images and the background can be read back; the other properties are
 * write-only here.
 */
using System.Drawing;
using System.Windows.Forms;

namespace AndoridSyncGuide
{
    /// <summary>
    /// 窗体界面显示所用的资源
    /// </summary>
    public class ResourceInfo
    {
        private Color textColor;
        private Padding mBackgroundSpliter;
        private Padding buttonPading;
        private int formRadius;
        private int buttonHeight = 0;
        private Image background;
        private Image imageMouseLeave;
        private Image imageMouseDown;
        private Image imageMouseHover;
        private Image adorn;
        private Image mainTitle;
        private Point ptTitle;
        private Color borderColor;

        /// <summary>
        /// Leaves every image null, colors as Color.Empty, paddings zero, the title point empty and
        /// sizes 0.
        /// </summary>
        public ResourceInfo()
        {
        }

        /// <summary>
        /// Image arguments are taken in the order leave, down, hover and stored by name, so
        /// swapping two of them at a call site swaps the button states without any error.
        /// </summary>
        public ResourceInfo(Image background, Image imageMouseLeave, Image imageMouseDown, Image imageMouseHover, Color textColor)
            : this()
        {
            this.background = background;
            this.imageMouseDown = imageMouseDown;
            this.imageMouseHover = imageMouseHover;
            this.imageMouseLeave = imageMouseLeave;
            this.textColor = textColor;
        }

        /// <summary>
        /// Runs the five-argument constructor first, then sets the padding through the
        /// BackgroundSpliter setter.
        /// </summary>
        public ResourceInfo(Image background, Image imageMouseLeave, Image imageMouseDown, Image imageMouseHover, Color textColor, Padding backPadding)
            : this(background, imageMouseLeave, imageMouseDown, imageMouseHover, textColor)
        {
            BackgroundSpliter = backPadding;
        }

        /// <summary>
        /// The three mouse-state images and Background are plain get/set pairs; a null assignment
        /// is stored as is.
        /// </summary>
        public Image ImageMouseHover { get { return imageMouseHover; } set { imageMouseHover = value; } }
        public Image ImageMouseDown { get { return imageMouseDown; } set { imageMouseDown = value; } }
        public Image ImageMouseLeave { get { return imageMouseLeave; } set { imageMouseLeave = value; } }
        public Color TextColor { set { textColor = value; } }
        public Image Background { get { return background; } set { background = value; } }
        public Padding BackgroundSpliter { set { mBackgroundSpliter = value; } }
        public Image ImageNormalAdorn { set { adorn = value; } }
        public Image MainTitle { set { mainTitle = value; } }
        public Point MainTitleLocation { set { ptTitle = value; } }
        public Color BorderColor { set { borderColor = value; } }
        public Padding ButtonSpliter { set { buttonPading = value; } }
        public int ButtonHeight { set { buttonHeight = value; } }
        public int FormRadius { set { formRadius = value; } }
    }
}
