/*
 * Holds the event arguments for a change in the device list, and a base Device with a serial id
 * and an emulator flag. Subclasses can override both through virtual getters.
 */
using System;
using System.Collections.Generic;

namespace AndoridSyncGuide
{
    public class DeviceChangedEventArgs : EventArgs
    {
        private List<Device> devices;

        /// <summary>
        /// Keeps a reference to the caller's list, so later changes to that list show through
        /// Devices.
        /// </summary>
        public DeviceChangedEventArgs(List<Device> devices)
        {
            this.devices = devices;
        }

        public List<Device> Devices { get { return devices; } }
    }

    /// <summary>
    /// 设备对象
    /// </summary>
	public class Device
    {
        //序列号
        protected string mDeviceId;

        //是否是模拟器
        protected bool mIsEmulator;

        /// <summary>
        /// A default device has an empty id and is not an emulator.
        /// </summary>
        public Device()
        {
            mIsEmulator = false;
            mDeviceId = string.Empty;
        }

        public Device(string deviceId, bool isEmulator)
        {
           
            this.mIsEmulator = isEmulator;
            this.mDeviceId = deviceId;
        }


        /// <summary>
        /// Internal, so only this assembly reads the id.
        /// </summary>
        internal virtual string DeviceId
        {
            get { return mDeviceId; }
        }
        public virtual bool IsEmulator
        {
            get { return mIsEmulator; }
        }
		
    }
}
