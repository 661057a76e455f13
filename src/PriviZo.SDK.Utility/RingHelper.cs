/*
 * Static P/Invoke bindings into three native DLLs under a Codes folder. The first writes a segment
 * of an input file to an output file. The second opens, plays, seeks and closes a track. The third
 * opens a wave file, reads values by time, splits it, encodes or decodes between formats and
 * reports progress.
 */
namespace PriviZo.SDK.Utility
{
    using System;
    using System.Runtime.InteropServices;

    public class RingHelper
    {
        /// <summary>
        /// Under default DllImport settings, strings are marshaled as ANSI and bool returns as a
        /// 4-byte Win32 BOOL.
        /// </summary>
        [DllImport("Codes\\tqdll.dll")]
        public static extern int CreateTQms(string file_in, int begin, int length, string file_out);
        [DllImport("Codes\\tqmpdll.dll")]
        public static extern bool OpenMusic(string file_in, IntPtr ptr);
        /// <summary>
        /// Play, pause, seek, position and close take no file or handle, so the track opened by
        /// OpenMusic is held inside the native library.
        /// </summary>
        [DllImport("Codes\\tqmpdll.dll")]
        public static extern bool PlayMusic();
        [DllImport("Codes\\tqmpdll.dll")]
        public static extern int GetMusicLength();
        [DllImport("Codes\\tqmpdll.dll")]
        public static extern bool SetMusicPos(int pos);
        [DllImport("Codes\\tqmpdll.dll")]
        public static extern bool PauseMusic();
        [DllImport("Codes\\tqmpdll.dll")]
        public static extern int GetMusicPos();
        [DllImport("Codes\\tqmpdll.dll")]
        public static extern bool CloseMusic();

        [DllImport("Codes\\wavstk.dll")]
        public static extern bool Close();

        [DllImport("Codes\\wavstk.dll")]
        public static extern bool Open(string fileWavName);

        /// <summary>
        /// Takes no file argument and so reads from the file given to Open; secondTime is a
        /// position in seconds.
        /// </summary>
        [DllImport("Codes\\wavstk.dll")]
        public static extern double GetLValue(double secondTime);

    
        [DllImport("Codes\\wavstk.dll")]
        public static extern bool Split(string fileWavOut, double begin, double end, double in_time, double out_time);
        
        [DllImport("Codes\\wavstk.dll")]
        public static extern bool Encode(string sourceFileWav, string destFileMp3);

        [DllImport("Codes\\wavstk.dll")]
        public static extern int GetPercent();

        [DllImport("Codes\\wavstk.dll")]
        public static extern bool Decode(string sourceFileMp3, string destFileWav);

        [DllImport("Codes\\wavstk.dll")]
        public static extern int GetDecodePercent();

    }
}
