/*
 * Exposes the whole device file tree through the AFC base class, reporting "/" as its root and
 * keeping a reference to a separate media file system.
 */
using System;
using PriviZo.Mobile.iPhone.Properties;

namespace PriviZo.Mobile.iPhone.USB
{
    public class AFCRootFileSystem : AFCFileSystemBase
    {
        IDeviceFileSystem mediaFileSystem;

        public AFCRootFileSystem(IntPtr rootAFCHandle, iDevice device, IDeviceFileSystem mediaFileSystem)
            : base(rootAFCHandle, device)
        {
            this.mediaFileSystem = mediaFileSystem;
        }

        public override string RootDirectory
        {
            get { return "/"; }
        }
    }
}
