using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

namespace SymbianDevice.Controls
{
    /// <summary>
    /// Shows an image and, while Animated, plays its frames (an animated GIF).
    /// </summary>
    public partial class ndAnimation : PictureBox
    {
        public ndAnimation()
            : base()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
        }

        [Description("动画图片")]
        public new Image Image
        {
            get { return _image; }
            set
            {
                bool animated = _animated;
                Animated = false;
                _image = value;
                Animated = animated;
                Invalidate();
            }
        }

        [Description("是否播放动画")]
        public bool Animated
        {
            get { return _animated; }
            set
            {
                if (_image != null && ImageAnimator.CanAnimate(_image) && value != _animated)
                {
                    if (value) ImageAnimator.Animate(_image, OnFrameChanged);
                    else ImageAnimator.StopAnimate(_image, OnFrameChanged);
                }
                _animated = value;
            }
        }

        private void OnFrameChanged(object sender, EventArgs e)
        {
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (_image != null)
            {
                if (_animated) ImageAnimator.UpdateFrames(_image);
                e.Graphics.DrawImage(_image, ClientRectangle);
            }
        }

        private Image _image;
        private bool _animated;
    }
}
