/*
 * Two width/height pairs, built either from four integers or from a comma-separated string.
 * GetString writes them back in that same order.
 */
using System;
using System.ComponentModel;

namespace SymbianDevice.Forms
{
    public struct ndGuiSplitStructure        
    {
        public ndGuiSplitStructure(int Width1, int Height1, int Width2, int Height2)
        {
            m_intWidth1 = Width1;
            m_intHeight1 = Height1;
            m_intWidth2 = Width2;
            m_intHeight2 = Height2;
        }

        /// <summary>
        /// "10,20,30,40" sets Width1, Height1, Width2 and Height2 in that order, and parts after
        /// the fourth are ignored. A null string, fewer than four parts or any non-integer part
        /// makes all four zero.
        /// </summary>
        public ndGuiSplitStructure(string PointString)
        {
            try
            {
                string[] s = PointString.Split(',');
                m_intWidth1 = int.Parse(s[0]);
                m_intHeight1 = int.Parse(s[1]);
                m_intWidth2 = int.Parse(s[2]);
                m_intHeight2 = int.Parse(s[3]);
            }
            catch
            {
                m_intWidth1 = 0;
                m_intHeight1 = 0;
                m_intWidth2 = 0;
                m_intHeight2 = 0;
            }

        }

        static ndGuiSplitStructure()
        {
            PriviZo.Startup();
        }

        int m_intWidth1;

        int m_intHeight1;

        int m_intWidth2;

        int m_intHeight2;


        /// <summary>
        /// Hidden from the property grid. Its output parses back through the string constructor
        /// into the same four values.
        /// </summary>
        [Browsable(false)]
        public string GetString
        {
            get
            {
                return String.Concat(m_intWidth1.ToString(), ",", m_intHeight1.ToString(), ",",
                    m_intWidth2.ToString(), ",", m_intHeight2.ToString());
            }
        }

        /// <summary>
        /// The four properties are write-only, so the values can only be read back through
        /// GetString.
        /// </summary>
        public int Width1
        {
            set { m_intWidth1 = value; }
        }

        public int Height1
        {
            set { m_intHeight1 = value; }
        }

        public int Width2
        {
            set { m_intWidth2 = value; }
        }

        public int Height2
        {
            set { m_intHeight2 = value; }
        }
    }
}
