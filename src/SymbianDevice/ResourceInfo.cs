/*
 * Holds the skin resources used to draw a form or button: a background, images for the
 * mouse-leave, mouse-down and hover states, text and border colors, paddings, a title image and
 * its position, a corner radius and a button height. Only the background and the three mouse-state
 * images can be read back through properties. The constructors fill the commonly used set and
 * leave the rest at default values.
 */
using System.Drawing;
using System.Windows.Forms;

namespace SymbianDevice
{
    public class ResourceInfo
    {
        #region 属性
        private Color textColor;
        private Padding mBackgroundSpliter;
        private Padding buttonPading;
        private int formRadius;
        private Image background;
        private Image imageMouseLeave;
        private Image imageMouseDown;
        private Image imageMouseHover;
        private Image adorn;
        private Image mainTitle;
        private Point ptTitle;
        private Color borderColor;
        /// <summary>
        /// Starts at 0 until ButtonHeight is set.
        /// </summary>
        private int buttonHeight = 0;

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
            set
            {
                mBackgroundSpliter = value;
            }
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

        public int ButtonHeight
        {
            set { buttonHeight = value; }
        }

        public int FormRadius
        {
            set { formRadius = value; }
        }
        #endregion

        public ResourceInfo()
        { }

        /// <summary>
        /// Stores the background, the three mouse-state images and the text color straight into
        /// fields. The paddings, title, border color, title location and radius keep their
        /// defaults: zero Padding, null image, Color.Empty, a (0,0) Point and 0.
        /// </summary>
        public ResourceInfo(Image background, Image imageMouseLeave,
            Image imageMouseDown, Image imageMouseHover, Color textColor)
            : this()
        {
            this.background = background;
            this.imageMouseDown = imageMouseDown;
            this.imageMouseHover = imageMouseHover;
            this.imageMouseLeave = imageMouseLeave;
            this.textColor = textColor;
        }

        /// <summary>
        /// Does the same as the five-argument form and also stores the background padding through
        /// the BackgroundSpliter setter. That setter only assigns the field.
        /// </summary>
        public ResourceInfo(Image background, Image imageMouseLeave,
            Image imageMouseDown, Image imageMouseHover, Color textColor, Padding backPadding)
            : this()
        {
            this.background = background;
            this.imageMouseDown = imageMouseDown;
            this.imageMouseHover = imageMouseHover;
            this.imageMouseLeave = imageMouseLeave;
            this.textColor = textColor;
            this.BackgroundSpliter = backPadding;
        }
    }
}
