using System;
using System.ComponentModel;

namespace S40ExportSyncGuide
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
            get { return m_intWidth1.ToString() + "," + m_intHeight1.ToString() + "," + m_intWidth2.ToString() + "," + m_intHeight2.ToString(); }
        }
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
