/*
 * A user control that shows one album. Its properties read and write straight through to child
 * labels, picture boxes and a panel, so the displayed text and images are the only stored copy.
 * Selection is kept in a flag whose setter requests a repaint. Clicks on the name label, the
 * progress label or the name panel are forwarded so that the control raises its own Click event.
 */
namespace PriviZo.Functions.TorleTo
{
    using PriviZo.Functions.TorleTo.Properties;
    using PublicHelper;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Windows.Forms;

    public partial class ConrtrolCourse : UserControl
    {
        private IContainer components;
        private Label lblHasRead;
        private Label lbl_AlbumName;
        private bool selected;
        private Image selectedBackgroundImage;
        private Color selectedBackColor;

        public string AlbumName
        {
            get
            {
                return this.lbl_AlbumName.Text;
            }
            set
            {
                this.lbl_AlbumName.Text = value;
            }
        }

        public string ReadProgress
        {
            get
            {
                return this.lblHasRead.Text;
            }
            set
            {
                this.lblHasRead.Text = value;
            }
        }

        public Image AlbumCoverImage
        {
            get
            {
                return this.nd_pic_AlbumCover.Image;
            }
            set
            {
                this.nd_pic_AlbumCover.Image = value;
            }
        }

        public Image ImageCourseType
        {
            get
            {
                return this.picCourseType.Image;
            }
            set
            {
                this.picCourseType.Image = value;
            }
        }

        public Image AlbumNameBackgroundImage
        {
            get
            {
                return this.nd_pnl_AlbumName.ndBackgroundImage;
            }
            set
            {
                this.nd_pnl_AlbumName.ndBackgroundImage = value;
            }
        }

        public bool Selected
        {
            get
            {
                return this.selected;
            }
            set
            {
                // Invalidate requests a repaint, so any painting that depends on Selected is
                // redone. The SelectedBackgroundImage and SelectedBackColor setters do not
                // invalidate, so a change to them appears only at the next repaint.
                this.selected = value;
                base.Invalidate();
            }
        }

        public Image SelectedBackgroundImage
        {
            get
            {
                return this.selectedBackgroundImage;
            }
            set
            {
                this.selectedBackgroundImage = value;
            }
        }

        public Color SelectedBackColor
        {
            get
            {
                return this.selectedBackColor;
            }
            set
            {
                this.selectedBackColor = value;
            }
        }

        /// <summary>
        /// Calls the UserControl's OnClick directly, so listeners on this control's Click event
        /// also receive clicks on the child label. Because it calls base.OnClick, any OnClick
        /// override in this class is skipped.
        /// </summary>
        private void lbl_AlbumName_Click(object sender, EventArgs e)
        {
            base.OnClick(e);
        }

        private void lblHasRead_Click(object sender, EventArgs e)
        {
            base.OnClick(e);
        }

        private void pnl_AlbumName_Click(object sender, EventArgs e)
        {
            base.OnClick(e);
        }
    }
}
