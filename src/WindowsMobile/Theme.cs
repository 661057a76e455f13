/*
 * Reads and changes the device theme through device commands. Each reply starts with an int
 * status. A zero status, an empty reply or an exception gives an empty result or false.
 * GetAllTheme collects the strings that follow the status, GetCurrentTheme reads one path string,
 * and SetTheme sends a device-side path, optionally after copying a local file to it.
 */
using System;
using System.IO;
using System.Text;

namespace WindowsMobile
{

    public class Theme
    {
        /// <summary>
        /// 获取当前系统的皮肤列表
        /// </summary>
        /// <returns></returns>
        public static string[] GetAllTheme()
        {
            string[] themes = new string[] { };
            try
            {
                byte[] data = new byte[] { };
                
                byte[] result = Device.Instance.Command.Invoke(Function.GetAllTheme,
                   data,
                    true);

                if (result != null && result.Length > 0)
                {
                    ByteReader reader = new ByteReader(ref result);
                    // Nonzero means the strings that follow are valid. They are read until the
                    // reader reaches the end of the reply.
                    bool ret = reader.ReadInt32() != 0;
                    if (ret)
                    {
                        StringBuilder sb = new StringBuilder();
                        while (!reader.IsEnd)
                        {
                            sb.Append(reader.ReadString() + "|");
                        }

                        if (sb.Length > 0)
                        {
                            // Joining with | and splitting again with RemoveEmptyEntries drops
                            // empty strings, so a reply of a, an empty string and b yields two
                            // entries.
                            themes = sb.ToString().Split(new char[] { '|' }, StringSplitOptions.RemoveEmptyEntries);
                        }
                    }
                }
            }
            catch
            { 
            }
 
            return themes;
        }

        /// <summary>
        /// 获取当前系统使用的皮肤位置
        /// </summary>
        /// <returns></returns>
        public static string GetCurrentTheme()
        {
            try
            {
            byte[] data = new byte[] { };
           
            byte[] result = Device.Instance.Command.Invoke(Function.GetCurrentTheme,
               data);

            if (result != null && result.Length > 0)
            {
                ByteReader reader = new ByteReader(ref result);
                    bool ret = reader.ReadInt32() != 0;
                    if (ret)
                    {
                        // The single string after a nonzero status is returned as the current
                        // theme location.
                        return reader.ReadString();
                    }
                    else
                    {
                        return string.Empty;
                    }
                }
            }
           catch
            { 
            }

            return string.Empty;
        }


        /// <summary>
        /// Copies the local file to RemoteFileName on the device and applies it there. Returns
        /// false without sending the theme command if the local file is missing or the copy fails.
        /// </summary>
        public static bool SetTheme(string LocalFileName, string RemoteFileName)
        {

            if (File.Exists(LocalFileName))
            {

                FileHelper fileHelper = new FileHelper();

                bool copyResult = fileHelper.CopyToDevice(LocalFileName, RemoteFileName);

                if (copyResult)
                {
                    return SetTheme(RemoteFileName);
                    
                }
            }
            
            return false;
        }

        public static bool SetTheme(string RemoteFileName)
        {
            try
            {
                ByteWriter writer = new ByteWriter();
                writer.Write(RemoteFileName);

                byte[] result = Device.Instance.Command.Invoke(Function.SetTheme,
                    writer.Buffer);

                if (result != null && result.Length > 0)
                {
                    ByteReader reader = new ByteReader(ref result);
                    // The device's int result, with nonzero meaning success. An empty reply or an
                    // exception gives false.
                    return reader.ReadInt32() != 0;
                }

            }
            catch (Exception ex)
            {
                Console.WriteLine(ex.ToString());
            }

            return false;
        }

    }


}
