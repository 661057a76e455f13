/*
 * A PictureBox subclass for showing an animated image, painted by the control itself with
 * optimized double buffering. Its Image property keeps the image in its own field and also hands
 * it to the base PictureBox.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Threading;

namespace AndoridSyncGuide
{
    public partial class ndAnimation : PictureBox
    {
        #region Constructor
        public ndAnimation()
            : base()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.CacheText | ControlStyles.OptimizedDoubleBuffer, true);
            // Applies the styles just set to the already created control.
            this.UpdateStyles();
        }
        #endregion

        #region Description
        [Description("动画图片")]
        public new Image Image { get { return _image; } set { _image = value; base.Image = value; } }
        #endregion

        #region Property

        private Rectangle ImageRectangle { get { return _imageRectangle; } }

        private bool CanAnimate { get { return _canAnimate; } }

        private EventHandler EventAnimator { get { return _eventAnimator; } }

        #endregion

        RunAnimate runAnimate;
        #region Field
        private Image _image;
        private Rectangle _imageRectangle;
        private EventHandler _eventAnimator;
        private bool _canAnimate;
        #endregion
        private Thread WorkThread = null;
        private AutoResetEvent ev = null;
    }
}
