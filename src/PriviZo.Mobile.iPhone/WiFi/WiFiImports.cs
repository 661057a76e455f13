/*
 * Declares the ndiPhoneNet.dll entry points used for Wi-Fi access to a phone. They cover
 * connecting with an IP and password, querying connection state, and copying files both ways,
 * synchronously or asynchronously with progress polling. They also cover file-system calls for
 * existence, type, size, rename, delete and listings. Every import uses stdcall and ANSI
 * marshaling; phone paths go in as byte arrays so the caller controls their encoding, while PC
 * paths go in as ANSI strings.
 */
using System;
using System.Runtime.InteropServices;

namespace PriviZo.Mobile.iPhone.WiFi
{
    class WiFiImports
    {
        /// <summary>
        /// SetLastError is true on every import here, so Marshal.GetLastWin32Error can be read
        /// right after a call; lastErrorCode is an extra code returned through the ref parameter.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//连接iphone主机状态
        internal extern static int Connect(
            [MarshalAs(UnmanagedType.LPStr)]  string ip,//ip
            [MarshalAs(UnmanagedType.LPStr)]  string psw,//密码
            ref int lastErrorCode//错误代码
            );

        /// <summary>
        /// ip and phoneversion are caller-allocated buffers that the library writes into with no
        /// length passed, so they must be large enough for its output; connected is marshaled as a
        /// 4-byte Win32 BOOL.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]//连接状态,返回值：bool,iphone主机ip,版本号,特殊处理参数[传进去的参数：iphone的IP地址]
        internal extern static void ConnectionState(
            int handle,//客户端连接号柄
            ref bool connected,//状态
            Byte[] ip,//ip地址参数
            Byte[] phoneversion
            );


        /// <summary>
        /// Blocks until the copy ends, and the bool result reports success.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]//同步上传文件
        internal extern static bool CopyToPhone(
            int handle,//通讯柄
            [MarshalAs(UnmanagedType.LPStr)]  string sourceOnComputer,//源地址，pc端
            Byte[] destinationOnPhone//目的地址，iphone端
            );
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]//down掉文件
        internal extern static bool DownFromPhone(
            int handle,//通讯柄
            Byte[] sourceOnPhone,//源地址，iphone端
            [MarshalAs(UnmanagedType.LPStr)]  string destinationOnComputer//目的地址，pc端
            );

        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//异步上传
        internal extern static int CopyToPhoneAsync(
            int handle,//通讯柄
            [MarshalAs(UnmanagedType.LPStr)] string sourceOnComputer,//源地址，pc端
            Byte[] destinationOnPhone//目的地址，iphone端
            );
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//异步down
        internal extern static int DownFromPhoneAsync(
            int handle,//通讯柄
            Byte[] sourceOnPhone,//源地址，iphone端
            [MarshalAs(UnmanagedType.LPStr)] string destinationOnComputer//目的地址，pc端
            );
        /// <summary>
        /// Both sizes are int, so the reported values top out at int.MaxValue, about 2 GB; for
        /// example, pFileSize 4,194,304 with pCompleteSize 1,048,576 is 25 percent.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        internal extern static void GetTransProgress(
            int handle,//通讯柄
            ref int pFileSize,//的总长度
            ref int pCompleteSize//完成长度
            );
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        internal extern static void CloseTransHandle(int handle);//关闭通讯柄

        #region 文件操作
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//文件或路径是否存在
        internal extern static int Exists(int handle, Byte[] path);
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//文件是否是目录
        internal extern static int IsDirectory(int handle, Byte[] path);
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//是否包含子目录
        internal extern static int HasDirectories(int handle, Byte[] path);
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]//建立path的目录
        internal extern static bool CreatePhoneDirectory(int handle, Byte[] path);
        /// <summary>
        /// A directory and a 4096-byte file report the same size, so IsDirectory is needed to tell
        /// them apart.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//文件的大小,路径则返回4096
        internal extern static int FileSize(int handle, Byte[] path);
        /// <summary>
        /// Both names are byte arrays in whatever encoding the caller chose.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]//重命名
        internal extern static bool Rename(int handle, Byte[] sourceName, Byte[] destName);
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]//删除文件
        internal extern static bool DeletePhoneFile(int handle, Byte[] path);
        /// <summary>
        /// recursive is marshaled as a 4-byte Win32 BOOL.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]//删除文件夹，recursive是否循环delete文件夹
        internal extern static bool DeleteDirectory(int handle, Byte[] path, bool recursive);
        /// <summary>
        /// buff is filled with names separated by zero bytes and no length is passed, so it must be
        /// allocated large enough; splitting on 0 recovers the names, e.g. "a.txt\0b.txt\0" gives
        /// a.txt and b.txt.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//strings数组转换为文件列表	以字符串分割 \0列出path中的所有文件名
        internal extern static int GetFiles(int handle, Byte[] path, Byte[] buff);
        /// <summary>
        /// Same buffer rules as GetFiles, but it lists subdirectory names.
        /// </summary>
        [DllImport("ndiPhoneNet.dll", CharSet = CharSet.Ansi, ExactSpelling = true, CallingConvention = CallingConvention.StdCall, SetLastError = true)]
        [return: MarshalAs(UnmanagedType.I4)]//strings数组转换为文件目录	以字符串分割 \0列出path中的所有文件夹名
        internal extern static int GetDirectories(int handle, Byte[] path, Byte[] buff);
        #endregion
    }
}
