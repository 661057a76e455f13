/*
 * Holds two corner sizes for drawing an image in nine pieces: Width1/Height1 for the top-left
 * corner and Width2/Height2 for the bottom-right one. The sizes can be set directly, or read from
 * and written back to a comma-separated text of four integers. Draw cuts both the source image and
 * the target bounds into matching three-by-three grids.
 */
using System;
using System.ComponentModel;
using System.Drawing;

namespace PriviZo.Windows.Forms
{
    public struct ndGuiSplitStructure
    {
        private int m_intWidth1;
        private int m_intHeight1;
        private int m_intWidth2;
        private int m_intHeight2;

        public ndGuiSplitStructure(int Width1, int Height1, int Width2, int Height2)
        {
            m_intWidth1 = Width1;
            m_intHeight1 = Height1;
            m_intWidth2 = Width2;
            m_intHeight2 = Height2;
        }

        /// <summary>
        /// Parses "W1,H1,W2,H2", e.g. "4,5,6,7" gives Width1 4 and Height2 7; parts past the fourth
        /// are ignored, and any failure (null text, fewer than four parts, a non-number) sets all
        /// four sizes to zero.
        /// </summary>
        public ndGuiSplitStructure(string PointString)
        {
            try
            {
                string[] ArrayPoint  = PointString.Split(new char[] { ',' });

                m_intWidth1 = int.Parse(ArrayPoint[0]);
                m_intHeight1 = int.Parse(ArrayPoint[1]);
                m_intWidth2 = int.Parse(ArrayPoint[2]);
                m_intHeight2 = int.Parse(ArrayPoint[3]);
            }
            catch
            {
                m_intWidth1 = 0;
                m_intHeight1 = 0;
                m_intWidth2 = 0;
                m_intHeight2 = 0;
            }
        }

        [Browsable(false)]
        public string GetString
        {
            // Produces the same four-part text the string constructor reads, e.g. "4,5,6,7".
            get { return m_intWidth1.ToString() + "," + m_intHeight1.ToString() + "," + m_intWidth2.ToString() + "," + m_intHeight2.ToString(); }
        }
        public int Width1
        {
            get { return m_intWidth1; }
            set { m_intWidth1 = value; }
        }

        public int Height1
        {
            get { return m_intHeight1; }
            set { m_intHeight1 = value; }
        }

        public int Width2
        {
            get { return m_intWidth2; }
            set { m_intWidth2 = value; }
        }

        public int Height2
        {
            get { return m_intHeight2; }
            set { m_intHeight2 = value; }
        }



        /// <summary>
        /// Draws the image over bounds in nine pieces: the corners (Width1 x Height1 at the top left,
        /// Width2 x Height2 at the bottom right) keep their size, the edges and the middle stretch.
        /// An image too small for its corners is stretched whole.
        /// </summary>
        public void Draw(Graphics g, Image image, Rectangle bounds)
        {
            // When the corners fill or exceed the image in either direction, no middle strip is
            // left, so the whole image is stretched into bounds.
            if (m_intWidth1 + m_intWidth2 >= image.Width || m_intHeight1 + m_intHeight2 >= image.Height)
            {
                g.DrawImage(image, bounds);
                return;
            }
            // Source cell i spans xs[i]..xs[i+1] and maps onto xd[i]..xd[i+1]; e.g. a 30-wide
            // image with Width1 4 and Width2 6 gives xs 0,4,24,30, and bounds from 10 to 110 give
            // xd 10,14,104,110, so the middle 20 pixels stretch to 90.
            int[] xs = { 0, m_intWidth1, image.Width - m_intWidth2, image.Width };
            int[] ys = { 0, m_intHeight1, image.Height - m_intHeight2, image.Height };
            int[] xd = { bounds.Left, bounds.Left + m_intWidth1, bounds.Right - m_intWidth2, bounds.Right };
            int[] yd = { bounds.Top, bounds.Top + m_intHeight1, bounds.Bottom - m_intHeight2, bounds.Bottom };
            for (int i = 0; i < 3; i++)
            {
                for (int j = 0; j < 3; j++)
                {
                    Rectangle src = Rectangle.FromLTRB(xs[i], ys[j], xs[i + 1], ys[j + 1]);
                    Rectangle dst = Rectangle.FromLTRB(xd[i], yd[j], xd[i + 1], yd[j + 1]);
                    // Skips empty cells, such as a zero-size corner or a target narrower than its
                    // two corners.
                    if (src.Width > 0 && src.Height > 0 && dst.Width > 0 && dst.Height > 0)
                    {
                        g.DrawImage(image, dst, src, GraphicsUnit.Pixel);
                    }
                }
            }
        }
    }
}
