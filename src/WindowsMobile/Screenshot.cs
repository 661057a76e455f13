/*
 * Captures the device screen and injects mouse and key input over the device command channel. Each
 * request packs int fields with ByteWriter, sends them through Device.Instance.Command.Invoke and
 * reads the reply with ByteReader. A capture asks for the chosen bit depth and gets back a byte
 * array. That array is streamed through ZOutputStream into memory and decoded as an Image, which
 * the Image property caches until Refresh. Mouse and key events share one command and are told
 * apart by a leading selector int. Failures are printed to the console and become null, false or
 * an empty string.
 */
using System;
using System.IO;
using System.IO.Compression;
using System.Drawing;
using System.Drawing.Imaging;

namespace WindowsMobile
{
    public class Screenshot
    {
        const int ScreenMouseEvent = 0x00000001;
        const int ScreenKeyEvent = 0x00000002;

        public enum BitCount:int
        {
            Bit8 = 8,
            Bit16 = 16,
            Bit24 = 24
        }

        /// <summary>
        /// Bit depth sent with each capture; it is 24 unless the BitCount constructor is used.
        /// </summary>
        BitCount thisCount= BitCount.Bit24;

        public Screenshot()
        {
        }

        public Screenshot(BitCount bitCount)
        {
            thisCount = bitCount;
        }

        /// <summary>
        /// Replaces the cached capture with a fresh one. If that returns null, the next read of
        /// Image tries again.
        /// </summary>
        public void Refresh()
        {
            image = GetScreenshot();
        }

        Image image = null;
        /// <summary>
        /// window mobile screesnshot.
        /// </summary>
        public Image Image
        {
            get
            {
                try
                {
                    // Captures only on first use or after a capture that returned null, since null
                    // is never kept as a cached value.
                    if (image == null)
                    {
                        image = GetScreenshot();
                    }

                    return image;
                }
                catch (Exception ex)
                {
                    Console.WriteLine(ex.ToString());
                }

                return null;
            }
        }

        /// <summary>
        /// save bmp file
        /// </summary>
        /// <param name="path">image path.</param>
        /// <returns>file path</returns>
        public string SaveFile(string path)
        {
            try
            {
                // Reading Image may trigger a capture. The file is always written as BMP, whatever
                // extension path has, and the Bitmap copy is disposed after saving.
                if (Image != null)
                {
                    using (Bitmap shot = new Bitmap(Image))
                    {
                        shot.Save(path, ImageFormat.Bmp);
                    }

                    return path;
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.ToString());
            }

            // Returned when no image could be captured or when saving threw.
            return string.Empty;
        }

        /// <summary>
        /// get window mobile screenshot.
        /// </summary>
        /// <returns>image </returns>
        System.Drawing.Image GetScreenshot()
        {
            return GetScreenshot(thisCount);
        }
        
        /// <summary>
        /// get window mobile screenshot with bitcount
        /// </summary>
        /// <param name="bitCount"></param>
        /// <returns></returns>
        System.Drawing.Image GetScreenshot(BitCount bitCount)
        {
            try
            {

                ByteWriter writer = new ByteWriter();
                // The requested bit depth travels as a single int, for example 24 for Bit24.
                writer.Write((int)bitCount);

                byte[] result = Device.Instance.Command.Invoke(Function.Screenshot,
                    writer.Buffer,
                    true);

                if (result != null && result.Length > 0)
                {
                    ByteReader reader = new ByteReader(ref result);
                    // The byte array read from the reply goes through GetImageByByte to become the
                    // image.
                    return GetImageByByte(reader.ReadByteArray());

                }
            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.ToString());
            }

            return null;

        }

        /// <summary>
        /// Streams the bytes through z into os and decodes os as an image. It catches none of its
        /// own exceptions; when it is called from GetScreenshot, a failure here yields null.
        /// </summary>
        public static Image GetImageByByte(byte[] result)
        {


            Stream os = new MemoryStream();
            ZOutputStream z = new ZOutputStream(os);

            Stream compressstream = new MemoryStream(result);
            // CopyStream flushes z at the end, so os holds all the output before it is rewound and
            // read.
            CopyStream(compressstream, z);

            // Image.FromStream needs its stream kept open for the image's lifetime. The clone lets
            // the result outlive the streams closed below. The image is read from the start.
            os.Position = 0;
            Image image = Image.FromStream(os).Clone() as Image;

            os.Close();
            z.Close();
            compressstream.Close();
            return image;
        }

        #region ScreenMouse

        public enum MouseEvent : int
        {
            LEFTDOWN = 0x00000002,
            LEFTUP = 0x00000004,
            MOVE = 0x00000001,
        }

        public enum KeyEvent : int
        {
            EXTENDEDKEY = 0x0001,
            KEYUP = 0x0002

        }

        public static bool PerformMouseEvent(MouseEvent mouseevent, int ix, int iy, int iData, int iExtraInfo)
        {

            try
            {

                ByteWriter writer = new ByteWriter();
                // The first int tells the shared ScreenWork command that this is a mouse event.
                // Five ints follow in this fixed order.
                writer.Write(ScreenMouseEvent);
                writer.Write((int)mouseevent);
                writer.Write(ix);
                writer.Write(iy);
                writer.Write(iData);
                writer.Write(iExtraInfo);

                byte[] result = Device.Instance.Command.Invoke(Function.ScreenWork,
                    writer.Buffer);

                if (result != null && result.Length > 0)
                {
                    ByteReader reader = new ByteReader(ref result);
                    // The reply's first int is the outcome, with nonzero meaning success. An empty
                    // reply or an exception gives false.
                    return reader.ReadInt32() != 0;
                }

            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.ToString());
            }

            return false;
        }


        public static bool PerformKeyEvent(int iVK, int bScan, KeyEvent keyevent, int dwExtraInfo)
        {

            try
            {

                ByteWriter writer = new ByteWriter();
                // Selector for a key event on the shared command, followed by four ints in this
                // fixed order.
                writer.Write(ScreenKeyEvent);
                writer.Write(iVK);
                writer.Write(bScan);
                writer.Write((int)keyevent);
                writer.Write(dwExtraInfo);

                byte[] result = Device.Instance.Command.Invoke(Function.ScreenWork,
                    writer.Buffer);

                if (result != null && result.Length > 0)
                {
                    ByteReader reader = new ByteReader(ref result);
                    return reader.ReadInt32() != 0;
                }

            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.ToString());
            }

            return false;
        }

        #endregion


        /// <summary>
        /// Copies in 2000-byte chunks until Read returns 0 and writes only the count each read
        /// returned. It then flushes output and closes neither stream.
        /// </summary>
        public static void CopyStream(Stream input, Stream output)
        {
            byte[] buffer = new byte[2000];
            int len;
            while ((len = input.Read(buffer, 0, 2000)) > 0)
            {
                output.Write(buffer, 0, len);
            }
            output.Flush();
        }

    }
}
