/*
 * Pairs a native device pointer with a connection message for device notifications; message values
 * start at 1.
 */
using System;

namespace PriviZo.Mobile.iPhone.USB
{
	internal struct AMDeviceNotificationCallbackInfo
	{
		public readonly IntPtr dev_ptr;
		public readonly ConnectNotificationMessage msg;
	};
}

namespace PriviZo.Mobile.iPhone
{
	public enum ConnectNotificationMessage
	{
		Connected = 1,
		Disconnected = 2,
		Unknown = 3,
		DeviceChanged = 4
	}
}
