/*
 * Fronts the current device for UI code. Most properties forward straight to IPhoneService.API,
 * and most commands forward to longer overloads with default timeouts such as 5 or 30. The
 * constructor subscribes to DeviceManager's connection-change event. OnDeviceConnectionChanged
 * turns WiFi connect and disconnect codes into new ConnectEvent messages and forwards any other
 * code unchanged. Properties are not cached, so each read asks the service again. Resolution
 * combines DeviceType, Version and FirmwareVersion to choose a screen size.
 */
using System;
using System.Collections.Generic;





using System.Drawing;
using Brisavik;

namespace PriviZo.Mobile.iPhone{
    public partial class iPhoneInterface {
        //wifi / usb切换时用到
        public event EventHandler<iPhoneDirectoryOrFileDeletingEventArgs> DirectoryOrFileDeleting;
        public event EventHandler<iPhoneDirectoryOrFileDeletedEventArgs> DirectoryOrFileDeleted;

        //wifi模式下事件
        public event iPhoneConnectEventHandler ConnectEvent;

        public iPhoneInterface() {
            // Each instance adds its handler to DeviceManager.Instance's event, so that event
            // holds a reference to the instance while subscribed.
            DeviceManager.Instance.DeviceConnectionChangedEvent += new EventHandler<NotificationMessage>(OnDeviceConnectionChanged);
        }

		#region 设备信息
        //获取设备支持的所有版本
        public String[] DeviceAllVersion {
            get {
                return IPhoneService.API.IDevice.deviceGetAllVersion();
            }
        }

        //获取设备支持的所有机型的名字
        public String[] DeviceAllModelName {
            get {
                return IPhoneService.API.IDevice.deviceGetAllModelName();
            }
        }

		public static string iTunesVersion{
			get{
				return IPhoneService.API.IDevice.grabiTunesVersion();
			}
		}
		
		//获取连接模式
		public ConnectMode ConnectMode {
			get {
				// An enum cast accepts any underlying value, so a code with no ConnectMode member
				// passes through without error.
				return (ConnectMode)IPhoneService.API.IDevice.getConnMode();
			}
		}
        #endregion

        #region 设备属性（判断）
		//是否已经连接
		public bool IsConnected {
			get {
				return IPhoneService.API.IDevice.isConnected();
			}
		}

		//手机是否已经越狱
		public bool IsJailbreaked {
			get {
				return IPhoneService.API.IDevice.isJailbreaked();
			}
		}

		public bool CheckDaemonInstralled {
			get {
				// Asked through the AFCApplication service, whereas IsDaemonInstalled asks
				// IDevice.
				return IPhoneService.API.AFCApplication.CheckDaemonInst(); 
			}
		}

		public string Serial {
			get {
				return IPhoneService.API.IDevice.getSerial();
			}
		}

		public string FirewireId {
			get {
				return IPhoneService.API.IDevice.getFirewireId();
			}
		}

		//功能支持
		public int VersionNumber {
			// Fetches Version first and then maps it to an integer, so each read makes two service
			// calls; Resolution compares such mapped numbers against 400.
			get { return IPhoneService.API.IDevice.VersionMapping(this.Version); }
		}

		#endregion

        #region 设备属性（获取）
        //获取当前连接设备的版本
        //存在时间较长的话使用异步
        public string Version {
            get {
                return IPhoneService.API.IDevice.grabVersion();

            }
        }

		//通用路径
		public iPhoneCommonPath CommonPath {
			get {
                // Builds a new iPhoneCommonPath on every read from CurrentConnectedDevice, which
                // may be null; in that case all its rewritten paths keep the root form.
                return new iPhoneCommonPath(this.CurrentConnectedDevice);
			}
		}

		//手机名字
		public string PhoneName {
			get { return IPhoneService.API.IDevice.grabDevicePhoneName(); }
		}

		//获取Imsi
		public string IMSI {
			get { return IPhoneService.API.IDevice.grabDeviceIMSI(); }
		}

		//设备描述 "名字+ 设备类型 + 操作系统版本"
		public string DeviceDiscription {
			get { return IPhoneService.API.IDevice.grabDeviceDescriptor(); }
		}

		//获取磁盘使用率 返回值如"10%"
        public string DiskUsage {
            get { return IPhoneService.API.IDevice.deviceDiskUsage(); }
        }

		public string PhoneCurrentLangLproj {
			get { return IPhoneService.API.IDevice.grabPhoneCurrentLangLproj(); }
		}

		public Size Resolution {
			get {
				Size resolution = new Size();
				// The three strings are read once up front; a null DeviceType would throw at the
				// first Equals.
				string devicetype = this.DeviceType;
				string version = this.Version;
				string softrever = this.FirmwareVersion;
				//判断是否为1G 长屏iPod Touch 或者 部分2G iPod Touch属于这个屏幕
				if (devicetype.Equals("iPod1,1") ||
					(devicetype.Equals("iPod1,2") && version.Contains("3"))) {
					// Contains("3") matches a 3 anywhere in Version, so iPod1,2 on "3.0" and on
					// "2.1.3" both land here.
					resolution.Width = 320;
					resolution.Height = 480;
				} else {

					// Only iPhone3,1 on firmware 4 or later gets 960x640; on older firmware it falls
					// into the next branch and gets 320x480.
					if ((devicetype.Equals("iPhone3,1") && IPhoneService.API.IDevice.VersionMapping(softrever) >= 400)) {
						// Given in landscape order, 960 wide by 640 high, while the other branches
						// put the narrower side first.
						resolution.Width = 960;
						resolution.Height = 640;

					} else if (devicetype.StartsWith("iPhone") || devicetype.Equals("iPod3,1")) {
						//判断是否为3G的iPhone或者4.0下的iPod Touch，或者4.0下的iPhone3,1
						resolution.Width = 320;
						resolution.Height = 480;

					} else {
						//判断是否为4G
						resolution.Width = 480;
						// Anything unmatched above ends here with 480 by 720, such as an iPad type
						// or an iPod1,2 whose Version contains no 3.
						resolution.Height = 720;
					}
				}
				return resolution;
			}
		}

		public string MapDeviceTypeToWebPsys {
			get { return IPhoneService.API.IDevice.mapDeviceTypeToWebPsys(); }
		}

		//获取ios设备型号 iPhone3,1
		public string DeviceType {
			get { return IPhoneService.API.IDevice.grabDeviceType(); }
		}

		//获取ipod touch 2G手机型号名称，用于从fireew.xml中加载正确的固件版本
		public string DeviceModelName {
			get { return IPhoneService.API.IDevice.grabDeviceModelName(); }
		}

		//获取设备元件序列号 如iPod1,1为N45AP
		public string HardwareModel {
			get { return IPhoneService.API.IDevice.grabDeviceHardwareModel(); }
		}

		//获取型号 如ipod touch 1G为n45ap
		public string DeviceModel {
			get { return IPhoneService.API.IDevice.grabDeviceModel(); }
		}

		//获取设备地区 如LL/A为en-us
		public string RegionInfo {
			get { return IPhoneService.API.IDevice.grabDeviceRegionInfo(); }
		}

		//获取蓝牙Lockdown中布尔值BluetoothMac的值
		public string BluetoothMAC {
			get { return IPhoneService.API.IDevice.grabBluetoothMAC(); }
		}

		//获取设备ID("Lockdown的UniqueDeviceID的值")
		public string UUID {
			get { return IPhoneService.API.IDevice.grabDeviceUUID(); }
		}

		//获取ECID
		public long ECID {
			get { return IPhoneService.API.IDevice.grabBBEcid(); }
		}

		//获取基带序列号
		public string BBSerialNumber {
			get { return IPhoneService.API.IDevice.grabDeviceBBSerialNumber(); }
		}

		//获取Lockdown中布尔值BasebandGoldCertId的值
		public long BBGoldCertId {
			get { return IPhoneService.API.IDevice.grabDeviceBBGoldCertId(); }
		}

		//获取ICCID
		public string ICCID {
			get { return IPhoneService.API.IDevice.grabDeviceICCID(); }
		}

		//获取基带版本 不知道什么用
		public string BasebandVersion {
			get { return IPhoneService.API.IDevice.grabDeviceBBVersion(); }
		}

		//获取编译版本
		public string BuildVersion {
			get { return IPhoneService.API.IDevice.grabDeviceBuildVersion(); }
		}

		//获取固件版本
		public string FirmwareVersion {
			get { return IPhoneService.API.IDevice.grabDeviceFirmwareVersion(); }
		}
        #endregion

        #region 客户端信息
        public bool IsDaemonInstalled {
            get { return IPhoneService.API.IDevice.isDaemonInstalled(); }
        }
        #endregion

        #region 代理方法
        //改变plist文件
        //需要重启手机
        //另外调用此接口时，需要加入如下语句：
        //            ioControlClient.ExecuteCommand("ReloadPreferences");
        //            ioControlClient.ExecuteCommand("ReloadSpringboard");
        [Obsolete("推荐采用不需要守护的方法BinaryPlistChanage 或者ManagedObjectFromPlistFile")]
        public bool PlistChange(String file) {
            // Obsolete without the error flag, so it still compiles and runs, and callers only get
            // a warning carrying this message.
            return this.PlistChange(file, 5);
        }
        #endregion

        #region 普通命令
		//重启手机
		public bool Reboot() {
			// Each command helper sends one fixed command name through ExecuteCmd and returns its
			// boolean result; note that RestartiPod sends "RestartIPod" with that exact casing.
			return this.ExecuteCmd("reboot");
		}

		//关机
		public bool Shutdown() {
			return this.ExecuteCmd("shutdown");
		}

		//重启iPad
		public bool RestartiPod() {
			return this.ExecuteCmd("RestartIPod");
		}

        public bool ScreenSnap() {
			return this.ExecuteCmd("screensnap");
		}
        #endregion

        [Obsolete("已经过时,暂时保留,未来移到Wifi模式下,新的用IDeviceFileSystem 接口GetTotalSize 方法")]
        public bool ScanDir(string dirPath, ref int fileCount, ref long totalSize) {
            // 30 fills the last parameter of the longer overload; fileCount and totalSize are ref,
            // so the totals are written back into the caller's variables.
            return this.ScanDir(dirPath, ref fileCount, ref totalSize, 30);
        }

        [Obsolete("已经过时,暂时保留,未来移到Wifi模式下,新的用IDeviceFileSystem 接口GetTotalSize 方法")]
        public bool ScanDir(List<String> dirPathList, ref int fileCount, ref long totalSize) {
            return this.ScanDir(dirPathList, ref fileCount, ref totalSize, 30);
        }

        public bool NotifySB() {
            // Supplies 30 as the argument, like the scan helpers.
            return this.NotifySB(30);
        }


		
		public bool ReloadSpringboard() {
			return this.ExecuteCmd("ReloadSpringboard");
		}

        public bool ExecuteCmd(string cmd, string parameters, ref string returnvalue) {
            // Defaulting happens in two steps: this adds timeOut 5, and the next overload adds
            // false as the final flag, so both shorter forms end in the same five-argument call.
            return this.ExecuteCmd(cmd, parameters, ref returnvalue, 5);
        }

        public bool ExecuteCmd(string cmd, string parameters, ref string returnvalue, int timeOut) {
            return this.ExecuteCmd(cmd, parameters, ref returnvalue, timeOut, false);

        }

        #region 文件I/O

        public bool CopyToPhone(string sourceOnComputer, string destinationOniPhone, ref List<string> FileList) {
            // Two nulls and false fill the middle parameters of the six-argument overload;
            // FileList is passed by ref, so that overload can fill or replace the caller's list.
            return this.CopyToPhone(sourceOnComputer, destinationOniPhone, null, null, false, ref FileList);

        }

        public bool DownFromPhone(string sourceOniPhone, string destinationOnComputer, ref List<string> FileList) {
            return this.DownFromPhone(sourceOniPhone, destinationOnComputer, null, null, false, ref FileList);

        }

        //传入一个PhotoParameter的List
        public List<PhotoInfo> QuickScanFile(List<PhotoParameter> lstPathInfo) {
            // 30 fills the last parameter; ScreenSnap(List) below does the same.
            return this.QuickScanFile(lstPathInfo, 30);
        }

        public List<PhotoInfo> ScreenSnap(List<PhotoParameter> lstPathInfo) {
            return ScreenSnap(lstPathInfo, 30);
        }
        #endregion

		#region 以后肯定不用

		//获取IMEI 
		private string GetIMEI() {

			// The lowercase key chooses which value the shared helper returns; GetIMSI passes
			// "imsi".
			return this.GetIMEIorIMSI("imei");
		}

		//获取imsi
		private string GetIMSI() {
			return this.GetIMEIorIMSI("imsi");
		}

		#endregion

        public iDevice CurrentConnectedDevice {
            // Read from DeviceManager on each access, so it can change between calls and may be
            // null.
            get { return DeviceManager.Instance.CurrentDevice; }
        }

        //wifi模式和usb模式之间 切换的时候 会通知这个事件
        void OnDeviceConnectionChanged(object sender, NotificationMessage args) {
            // A WIFI_CONNECTED message with a null or empty Parameter is dropped, with no cache
            // connection and no event.
            if (args.Code == NotificationCode.WIFI_CONNECTED) {
                if (!string.IsNullOrEmpty(args.Parameter)) {
                    // The cache connection runs first, so it has already returned by the time
                    // handlers see DeviceChanged.
                    DeviceManager.Instance.ConnecteWithCache(args.Parameter);
                    OnConnectEvent(new NotificationMessage(ConnectMode.WiFi, ConnectNotificationMessage.DeviceChanged));
                }
            } else if (args.Code == NotificationCode.WIFI_DISCONNECTED) {
                // The flag is set before handlers run, and they receive a fresh WiFi Disconnected
                // message in place of the incoming one.
                DeviceManager.Instance.SetDisconnectIsNotAllowBack();
                OnConnectEvent(new NotificationMessage(ConnectMode.WiFi, ConnectNotificationMessage.Disconnected));
            } else {
                // All other codes reach ConnectEvent with the original message object.
                OnConnectEvent(args);
            }
        }

        /// <summary>
        /// 响应删除文件或者文件夹的前一个事件
        /// </summary>
        protected void OnDirectoryOrFileDeleting(iPhoneDirectoryOrFileDeletingEventArgs args) {

            // Skips the raise when no handler is attached; invoking a null delegate would throw
            // NullReferenceException.
            if (DirectoryOrFileDeleting != null) {
                DirectoryOrFileDeleting(this, args);
            }
        }

        /// <summary>
        /// 响应删除文件或者文件夹的后一个事件
        /// </summary>
        protected void OnDirectoryOrFileDeleted(iPhoneDirectoryOrFileDeletedEventArgs args) {

            if (DirectoryOrFileDeleted != null) {
                DirectoryOrFileDeleted(this, args);
            }
        }

        /// <summary>
        /// 支持事件的类，需要响应返回Wifi下若设备出现异常的方法，通知UI处理，
        /// 该方法只能在FileTransferWiFi.cs中和DeviceManager.cs中进行调用
        /// 调用该方法会触发事件，这样会会让外部的UI进行异常处理
        /// </summary>
        /// <param name="args">异常的类型</param>
        protected void OnConnectEvent(NotificationMessage args) {
            if (ConnectEvent != null) {
                ConnectEvent(this, args);
            }
        }
    }
}
