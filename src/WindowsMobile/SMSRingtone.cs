using System;

namespace WindowsMobile
{
    /// <summary>
    /// Reads and sets the text-message alert sound through the current user's notification key on
    /// the device.
    /// </summary>
    public class SMSRingtone
    {
        /// <summary>
        /// Get the full filename of the current SMS ringtone in the registry or an empty string
        /// if none is set
        /// </summary>
        public static string CurrentSMSRingtone
        {
            // Any failure, including a missing key, yields an empty string rather than an
            // exception.
            get
            {
                try
                {
                    // try to get the SMS ringtone
                    string SMS = (string)CERegistry.CurrentUser.OpenSubKey("\\ControlPanel\\Notifications\\{A877D65B-239C-47a7-9304-0D347F580408}").GetValue("Wave", "");
                    if (FileDevice.Exists(SMS))
                    {
                        return SMS;
                    }
                    else
                    {
                        // A stale path is cleared from the registry here, so merely reading this
                        // property can write to the device.
                        CERegistry.CurrentUser.OpenSubKey("\\ControlPanel\\Notifications\\{A877D65B-239C-47a7-9304-0D347F580408}").SetValue("Wave", "");
                        // Duration is reset to 1 alongside the cleared sound, matching what the
                        // setter writes.
                        CERegistry.CurrentUser.OpenSubKey("\\ControlPanel\\Notifications\\{A877D65B-239C-47a7-9304-0D347F580408}").SetValue("Duration", (object)1);
                        return String.Empty;
                    }
                }
                catch (Exception )
                {
                    return String.Empty;
                }
                
            }
        }


        /// <summary>
        /// This function sets the SMS ringtone 
        /// The file will be copied to device then registry value changed
        /// </summary>
        /// <param name="LocalFileName">The source file on local machine</param>
        /// <param name="RemoteFileName">The dest file name on remote device</param>
        /// <returns>true for success </returns>
        public static bool SetSMSRingTone(string LocalFileName, string RemoteFileName)
        {
            // Returns false without copying when the local file is absent.
            if (System.IO.File.Exists(LocalFileName))
            {
                // upload file to device
                FileHelper fh = new FileHelper();
                // The registry is changed only after a successful copy, so it never names a file
                // that failed to arrive.
                if (fh.CopyToDevice(LocalFileName,RemoteFileName))
                {
                    // then set the registry value
                     return SetSMSRingTone(RemoteFileName);
                }
            }
            return false;
        }
        /// <summary>
        /// This function changes the registry value only
        /// </summary>
        /// <param name="RemoteFileName">The dest file name on remote device</param>
        /// <returns>true for success</returns>
        public static bool SetSMSRingTone(string RemoteFileName)
        {
            // Returns false if the file is not on the device or any registry call throws; a
            // failure between the two writes can leave Wave set with Duration unchanged.
            try
            {
                // RemoteFileName must exist to set the registry value
                if (FileDevice.Exists(RemoteFileName))
                {
                    // set the registry entry "HKCU\ControlPanel\Notifications\{A877D65B-239C-47a7-9304-0D347F580408}"
                    CERegistry.CurrentUser.OpenSubKey("\\ControlPanel\\Notifications\\{A877D65B-239C-47a7-9304-0D347F580408}").SetValue("Wave", RemoteFileName);
                    // Duration is always written as 1 with the new sound.
                    CERegistry.CurrentUser.OpenSubKey("\\ControlPanel\\Notifications\\{A877D65B-239C-47a7-9304-0D347F580408}").SetValue("Duration", (object)1);
                    return true;
                }
            }
            catch (Exception )
            {
            }
            return false;
        }
    }
}
