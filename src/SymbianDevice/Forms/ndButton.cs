using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Security;
using SymbianDevice.Forms;

namespace SymbianDevice.Forms
{
    /// <summary>
    /// The import screen's button. Its images, text, tooltip, mouse handlers and painting are those
    /// of the framework's ndButton (027), which it is; it adds the names the import designer sets.
    /// </summary>
    [DefaultEvent("Click")]
    public partial class ndButton : global::PriviZo.Windows.Controls.ndButton
    {
        /// <summary>
        /// PriviZo.Startup() runs once, before the first button is created or any static member is
        /// used.
        /// </summary>
        static ndButton()
        {
            PriviZo.Startup();
        }

        /// <summary>
        /// 鼠标离开后显示的图片
        /// </summary>
        public Image NormalImage
        {
            get { return m_NormalImage; }
            set { m_NormalImage = value; ShowNormalImage(); }
        }

        /// <summary>
        /// 鼠标移到按钮上时显示的图片
        /// </summary>
        public Image HoverImage
        {
            get { return ndImageMouseHover; }
            set { ndImageMouseHover = value; ShowNormalImage(); }
        }

        /// <summary>
        /// 鼠标按下时显示的图片
        /// </summary>
        public Image DownImage
        {
            get { return ndImageMouseDown; }
            set { ndImageMouseDown = value; }
        }

        /// <summary>
        /// A focused button (the step's default) rests on its hover image.
        /// </summary>
        public bool IsFocus
        {
            get { return m_IsFocus; }
            set { m_IsFocus = value; ShowNormalImage(); }
        }

        private void ShowNormalImage()
        {
            ndImageMouseLeave = m_IsFocus && HoverImage != null ? HoverImage : m_NormalImage;
        }

        private Image m_NormalImage = null;

        private bool m_IsFocus = false;
    }
}
