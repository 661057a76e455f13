/*
 * Provides an AFC file system for a device, rooted at /Documents, built on the base class with a
 * zero handle and holding a HouseArrestClient.
 */
using System;

namespace PriviZo.Mobile.iPhone.USB{
    public class AFCApplicationFileSystem : AFCFileSystemBase{
        private HouseArrestClient hac;

        internal AFCApplicationFileSystem(iDevice device)
            : base(IntPtr.Zero, device) {
            hac = new HouseArrestClient(device as iPhoneUSB);
        }

        public override string RootDirectory {
            get { return "/Documents"; }
        }
    }
}
