using System;
using System.Diagnostics;
using System.Windows.Forms;
using DriverDetchor;
using PriviZo.Mobile.iPhone;
namespace PriviZo.Functions.DataTransport
{
	internal class DataTransportHelper
	{
		/// <summary>
		/// Detects the old phone attached now: 0 none, 1 iPhone, 2 WM, 3 Android, 4 Nokia (its
		/// driver tells S40 from S60). The kind of lastType wins when it is still attached. The
		/// target iPhone is always attached, so an iPhone counts only beside a second one. Never
		/// throws: it runs while the form is being built.
		/// </summary>
		internal static DeviceResult GetOldDeviceType(int lastType)
		{
			DeviceResult result = new DeviceResult();
			try
			{
				foreach (DriverInfo driver in DriverHelper.GetDrivers())
				{
					int type = driver.DriverType == DriverType.iPhone ? 1 : driver.DriverType == DriverType.WP7 ? 2 :
						driver.DriverType == DriverType.Android ? 3 : 4;
					if (type == 1 && DeviceManager.Instance.Devices.Length < 2)
					{
						continue;
					}
					if (result.Type == 0 || type == lastType)
					{
						result.Type = type;
						result.DriverInfo = driver;
						result.IsInstallDriver = true;
					}
					if (type == lastType)
					{
						break;
					}
				}
			}
			catch (Exception ex)
			{
				Trace.WriteLine("GetOldDeviceType: " + ex.Message);
			}
			return result;
		}

		/// <summary>
		/// Tells the user that a move failed, and why.
		/// </summary>
		internal static void ShowFailure(PriviZo.Windows.Forms.ResourceInterface resource, Exception ex)
		{
			MessageBox.Show(ex.Message, resource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Error);
		}
	}
}
