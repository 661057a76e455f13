/*
 * Runs a borderless window that moves phone data onto the iPhone that is connected when the window
 * opens, which it treats as the target. It saves the target's serial to a temporary file, then
 * waits for a second "old" phone. That phone is reported either by ConnectEvent, when an iPhone
 * with another serial connects, or by OnDriverDetch from an off-screen detection window. Each
 * report updates the picture and lastType. On confirm, GetOldDeviceType turns lastType into a
 * result, the window closes, and the matching export wizard runs, followed by the iPhone import
 * wizard on the exported folder. The handlers share destinationSerial, phoneType and lastType, and
 * the ConnectEvent serial check depends on InitControls having recorded destinationSerial.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;
using iPhoneExportSyncGuide;
using iPhoneImportSyncGuide;
using DriverDetchor;
using PriviZo.SDK.Utility;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Controls;
using PriviZo.Windows.Forms;

namespace PriviZo.Functions.DataTransport
{
	/// <summary>
	/// The base form calls the SetInterface and InitControls overrides, so layout, texts and
	/// startup detection stay separate.
	/// </summary>
	public class AutoConnectForm : ndGuiBaseForm
	{

		#region 成员变量
		private IContainer components;
		private ndButton btnManualChoose;
		private ndButton btnSure;
		private ndButton btn_close;
		private Label lblTip;
		private ndLabel lblOldPhone;
		private PictureBox picBoxPhone;
		private PictureBox pictureBox1;
		/// <summary>
		/// Shared device interface. It is subscribed in the constructor and unsubscribed in
		/// ConnectForm_FormClosing, and it is passed on to the import wizard and the manual form.
		/// </summary>
		private iPhoneInterface ndMobile;

		/// <summary>
		/// Stays empty until InitControls copies the serial of the device connected at that moment.
		/// </summary>
		private string destinationSerial = string.Empty;
        /// <summary>
        /// Codes used in this form: 0 means no old phone was found, 1 leads to the iPhone export
        /// path, and 2, 3 and 4 match the wm, android and s60 pictures.
        /// </summary>
        private int phoneType = DataTransportHelper.GetOldDeviceType(0).Type;
        /// <summary>
        /// Created with the form but shown only in InitControls. It is disposed when the form
        /// closes, so this form never shows it a second time.
        /// </summary>
        private MSG_X frmMsg = new MSG_X();

		#endregion

		#region 成员方法

		/// <summary>
		/// Disposes the designer container before the base form releases its own resources.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// Builds a fixed 609×600 layout. SetInterface later replaces the label and button texts
		/// that begin with "#" with localized strings.
		/// </summary>
		private void InitializeComponent()
		{
			ComponentResourceManager resources = new ComponentResourceManager(typeof(AutoConnectForm));
			this.btnManualChoose = new ndButton();
			this.btnSure = new ndButton();
			this.btn_close = new ndButton();
			this.lblTip = new Label();
			this.lblOldPhone = new ndLabel();
			this.picBoxPhone = new PictureBox();
			this.pictureBox1 = new PictureBox();
			((ISupportInitialize)(this.btnManualChoose)).BeginInit();
			((ISupportInitialize)(this.btnSure)).BeginInit();
			((ISupportInitialize)(this.btn_close)).BeginInit();
			((ISupportInitialize)(this.picBoxPhone)).BeginInit();
			((ISupportInitialize)(this.pictureBox1)).BeginInit();
			this.SuspendLayout();
			// 
			// btnManualChoose
			// 
			this.btnManualChoose.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			this.btnManualChoose.BackColor = Color.Transparent;
			this.btnManualChoose.Font = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
			this.btnManualChoose.Location = new Point(418, 564);
			this.btnManualChoose.Name = "btnManualChoose";
			this.btnManualChoose.ndAutoSize = false;
			this.btnManualChoose.ndIconHoldPlace = true;
			this.btnManualChoose.ndIconImage = null;
			this.btnManualChoose.ndIconImageAlign = ContentAlignment.MiddleCenter;
			this.btnManualChoose.ndIconMore = false;
			this.btnManualChoose.ndImageMouseDown = Properties.Resources.button_d;
			this.btnManualChoose.ndImageMouseHover = Properties.Resources.button_h;
			this.btnManualChoose.ndImageMouseLeave = Properties.Resources.button;
			this.btnManualChoose.ndShowToolTipOnButton = false;
			this.btnManualChoose.ndSplit = "3,3,3,3";
			this.btnManualChoose.ndText = "#手动选择";
			this.btnManualChoose.ndTextAlign = ContentAlignment.MiddleCenter;
			this.btnManualChoose.ndTextColor = Color.White;
			this.btnManualChoose.ndTextFont = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
			this.btnManualChoose.ndToolTip = "";
			this.btnManualChoose.ndToolTipColor = Color.FromArgb(122, 117, 117);
			this.btnManualChoose.ndToolTipFont = new Font("宋体", 9F);
			this.btnManualChoose.Size = new Size(90, 26);
			this.btnManualChoose.TabIndex = 0;
			this.btnManualChoose.TabStop = false;
			this.btnManualChoose.Click += new EventHandler(this.btnManualChoose_Click);
			// 
			// btnSure
			// 
			this.btnSure.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			this.btnSure.BackColor = Color.Transparent;
			this.btnSure.Font = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
			this.btnSure.Location = new Point(514, 564);
			this.btnSure.Name = "btnSure";
			this.btnSure.ndAutoSize = false;
			this.btnSure.ndIconHoldPlace = true;
			this.btnSure.ndIconImage = null;
			this.btnSure.ndIconImageAlign = ContentAlignment.MiddleCenter;
			this.btnSure.ndIconMore = false;
			this.btnSure.ndImageMouseDown = Properties.Resources.button_d;
			this.btnSure.ndImageMouseHover = Properties.Resources.button_h;
			this.btnSure.ndImageMouseLeave = Properties.Resources.button;
			this.btnSure.ndShowToolTipOnButton = false;
			this.btnSure.ndSplit = "3,3,3,3";
			this.btnSure.ndText = "#确认";
			this.btnSure.ndTextAlign = ContentAlignment.MiddleCenter;
			this.btnSure.ndTextColor = Color.White;
			this.btnSure.ndTextFont = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
			this.btnSure.ndToolTip = "";
			this.btnSure.ndToolTipColor = Color.FromArgb(122, 117, 117);
			this.btnSure.ndToolTipFont = new Font("宋体", 9F);
			this.btnSure.Size = new Size(71, 26);
			this.btnSure.TabIndex = 1;
			this.btnSure.TabStop = false;
			this.btnSure.Click += new EventHandler(this.btnSure_Click);
			// 
			// btn_close
			// 
			this.btn_close.BackColor = Color.Transparent;
			this.btn_close.Font = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
			this.btn_close.Location = new Point(580, 8);
			this.btn_close.Name = "btn_close";
			this.btn_close.ndAutoSize = false;
			this.btn_close.ndIconHoldPlace = true;
			this.btn_close.ndIconImage = null;
			this.btn_close.ndIconImageAlign = ContentAlignment.MiddleCenter;
			this.btn_close.ndIconMore = false;
			this.btn_close.ndImageMouseDown = Properties.Resources.close_d;
			this.btn_close.ndImageMouseHover = Properties.Resources.close_h;
			this.btn_close.ndImageMouseLeave = Properties.Resources.close;
			this.btn_close.ndShowToolTipOnButton = false;
			this.btn_close.ndSplit = "3,3,3,3";
			this.btn_close.ndText = "";
			this.btn_close.ndTextAlign = ContentAlignment.MiddleCenter;
			this.btn_close.ndTextColor = Color.White;
			this.btn_close.ndTextFont = new Font("宋体", 9F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(134)));
			this.btn_close.ndToolTip = "";
			this.btn_close.ndToolTipColor = Color.FromArgb(122, 117, 117);
			this.btn_close.ndToolTipFont = new Font("宋体", 9F);
			this.btn_close.Size = new Size(21, 21);
			this.btn_close.TabIndex = 2;
			this.btn_close.TabStop = false;
			// 
			// lblTip
			// 
			this.lblTip.AutoSize = true;
			this.lblTip.BackColor = Color.Transparent;
			this.lblTip.Location = new Point(25, 283);
			this.lblTip.Name = "lblTip";
			this.lblTip.Size = new Size(239, 12);
			this.lblTip.TabIndex = 13;
			this.lblTip.Text = "#我们现在支持以下的操作系统与相应平台：";
			// 
			// lblOldPhone
			// 
			this.lblOldPhone.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.lblOldPhone.BackColor = Color.Transparent;
			this.lblOldPhone.Font = new Font("宋体", 12F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(134)));
			this.lblOldPhone.Location = new Point(25, 233);
			this.lblOldPhone.Name = "lblOldPhone";
			this.lblOldPhone.ndAutoSize = false;
			this.lblOldPhone.ndHideImage = false;
			this.lblOldPhone.ndIconImage = null;
			this.lblOldPhone.ndIconImageAlign = ContentAlignment.MiddleLeft;
			this.lblOldPhone.ndShadow = false;
			this.lblOldPhone.Size = new Size(558, 27);
			this.lblOldPhone.TabIndex = 12;
			this.lblOldPhone.Text = "#请插入您原来的手机";
			this.lblOldPhone.TextAlign = ContentAlignment.MiddleCenter;
			// 
			// picBoxPhone
			// 
			this.picBoxPhone.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.picBoxPhone.BackColor = Color.Transparent;
			this.picBoxPhone.Cursor = Cursors.Hand;
			this.picBoxPhone.Image = Properties.Resources.newask;
			this.picBoxPhone.Location = new Point(226, 70);
			this.picBoxPhone.Name = "picBoxPhone";
			this.picBoxPhone.Size = new Size(156, 159);
			this.picBoxPhone.SizeMode = PictureBoxSizeMode.CenterImage;
			this.picBoxPhone.TabIndex = 11;
			this.picBoxPhone.TabStop = false;
			this.picBoxPhone.Click += new EventHandler(this.picBoxPhone_Click);
			// 
			// pictureBox1
			// 
			this.pictureBox1.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.pictureBox1.BackColor = Color.Transparent;
			this.pictureBox1.Image = Properties.Resources.last;
			this.pictureBox1.Location = new Point(24, 325);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new Size(561, 215);
			this.pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage;
			this.pictureBox1.TabIndex = 10;
			this.pictureBox1.TabStop = false;
			// 
			// AutoConnectForm
			// 
			this.AutoScaleDimensions = new SizeF(6F, 12F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.ClientSize = new Size(609, 600);
			this.Controls.Add(this.lblTip);
			this.Controls.Add(this.lblOldPhone);
			this.Controls.Add(this.picBoxPhone);
			this.Controls.Add(this.pictureBox1);
			this.Controls.Add(this.btn_close);
			this.Controls.Add(this.btnSure);
			this.Controls.Add(this.btnManualChoose);
			this.FormBorderStyle = FormBorderStyle.None;
			this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
			this.KeyPreview = true;
			this.MinimumSize = new Size(160, 115);
			this.Name = "ConnectForm";
			this.ndGuiBackground = Properties.Resources.background_white;
			this.ndSplit = "140,60,20,55";
			this.StartPosition = FormStartPosition.CenterScreen;
			this.Text = "ConnectForm";
			this.FormClosing += new FormClosingEventHandler(this.ConnectForm_FormClosing);
			((ISupportInitialize)(this.btnManualChoose)).EndInit();
			((ISupportInitialize)(this.btnSure)).EndInit();
			((ISupportInitialize)(this.btn_close)).EndInit();
			((ISupportInitialize)(this.picBoxPhone)).EndInit();
			((ISupportInitialize)(this.pictureBox1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		/// <summary>
		/// The constructor subscribes at once, so device changes can arrive before InitControls
		/// runs.
		/// </summary>
		public AutoConnectForm(iPhoneInterface Mobile, ResourceInterface iResource)
		{
			//
			// The InitializeComponent() call is required for Windows Forms designer support.
			//
			this.InitializeComponent();
			this.ndMobile = Mobile;
			ndResource = iResource;
			// Removing the handler first keeps ConnectEvent from calling it twice if the same
			// interface is passed in again.
			ndMobile.ConnectEvent -= new iPhoneConnectEventHandler(ndMobile_ConnectEvent);
			ndMobile.ConnectEvent += new iPhoneConnectEventHandler(ndMobile_ConnectEvent);

			// Adds to a usage count only when this class name has an entry in the function
			// mapping.
			if (PriviZo.SDK.Utility.FunctionMapping.iPhonePCSuiteFunctionDic.ContainsKey(typeof(AutoConnectForm).Name))
			{
				PriviZo.SDK.Utility.BinReader.GetInstance().AddpCount(PriviZo.SDK.Utility.FunctionMapping.iPhonePCSuiteFunctionDic[typeof(AutoConnectForm).Name]);

			}
		}
        /// <summary>
        /// Last device kind this form recognised, using the same 0–4 codes. It starts at 0 and is
        /// passed to GetOldDeviceType as the hint when the user confirms.
        /// </summary>
        private int lastType = 0;
		/// <summary>
		/// Treats a newly connected iPhone with a different serial as the old phone, and sets
		/// lastType to 1 for the export path.
		/// </summary>
		private void ndMobile_ConnectEvent(object sender, NotificationMessage args)
		{
            ThreadInvoke invoke = null;
			// Only a device whose serial differs from the target recorded in InitControls counts
			// as an old phone. Reconnecting the target itself changes nothing.
			if (args.Message == ConnectNotificationMessage.DeviceChanged &&
				args.ConnectMode == ConnectMode.Normal &&
				ndMobile.Serial != destinationSerial)
			{
                // ConnectEvent can arrive off the UI thread, so the control updates are marshalled
                // through Invoke.
                if (this.InvokeRequired)
                {
                    if (invoke == null)
                    {
                        invoke = new ThreadInvoke(delegate()
                            {
                                this.picBoxPhone.Image = Properties.Resources.iphone;
                                // Setting lastType to 1 makes the next confirm ask
                                // GetOldDeviceType with the iPhone hint.
                                lastType = 1;
                                this.lblOldPhone.Text = ndResource.Language.GetString("DataTransport.Message.Sure");
                            });
                    }
                    this.Invoke(invoke);
                }
                else
                {
                    this.picBoxPhone.Image = Properties.Resources.iphone;
                    lastType = 1;
                    this.lblOldPhone.Text = ndResource.Language.GetString("DataTransport.Message.Sure");
                }
			}
		}

		/// <summary>
		/// Reads every visible text from the language resource, picking the first prompt from the
		/// phoneType found when the field was initialised.
		/// </summary>
		protected override void SetInterface()
		{
			this.Text = ndResource.Language.GetString("DataTransport.Text");
			// Types 2–4 detected at startup show the confirmation prompt. Any other type asks for
			// the old phone.
			if (phoneType >= 2 && phoneType <= 4)
			{
				this.lblOldPhone.Text = ndResource.Language.GetString("DataTransport.Message.Sure");
			}
			else
			{
				this.lblOldPhone.Text = ndResource.Language.GetString("DataTransport.Message.OldPhone");
			}
			this.lblTip.Text = ndResource.Language.GetString("DataTransport.Message.OS");
			this.btnSure.Text = ndResource.Language.GetString("DataTransport.Button.Sure");
			this.btnManualChoose.Text = ndResource.Language.GetString("DataTransport.Button.Manaul");
		}

		/// <summary>
		/// Records the target, then shows the picture that matches the startup detection and starts
		/// listening for driver changes.
		/// </summary>
		protected override void InitControls()
		{
			// The device connected when the form opens is taken as the target iPhone. Its serial
			// is written to disk before any detection result is used.
			this.destinationSerial = ndMobile.Serial;
			this.SaveSerial();
        
			// Below 2 the placeholder picture stays and lastType remains 0.
			if (phoneType < 2)
			{
				this.picBoxPhone.Image = Properties.Resources.newask;
			}
			else if (phoneType == 2)
			{
				this.picBoxPhone.Image = Properties.Resources.wm;
                lastType = 2;
			}
			else if (phoneType == 3)
			{
				this.picBoxPhone.Image = Properties.Resources.android;
                lastType = 3;
			}
			else if (phoneType == 4)
			{
				this.picBoxPhone.Image = Properties.Resources.s60;
                lastType = 4;
			}
            // The detection window is moved far off screen before Show. It is shown only so that
            // it can raise OnDriverDetch.
            this.frmMsg.Location = new Point(-2000, -2000);
            this.frmMsg.Show();
            // Removing the handler before adding it keeps this form subscribed at most once.
            this.frmMsg.OnDriverDetch -= new DoDriverDetchHandler(FrmMsg_OnDriverDetch);
            this.frmMsg.OnDriverDetch += new DoDriverDetchHandler(FrmMsg_OnDriverDetch);
		}
		/// <summary>
		/// Closes this form before opening the manual chooser, so the two are never shown together.
		/// </summary>
		private void btnManualChoose_Click(object sender, EventArgs e)
		{
			// The target serial is passed on so the manual form keeps the same destination.
			this.Close();
			SelectConnectForm frmCh = new SelectConnectForm(ndMobile, ndResource, destinationSerial);
			frmCh.Show();
		}
		/// <summary>
		/// Writes the target serial to TempFolder/DesSerial/Serial.dat, creating the folder first
		/// if needed. With a TempFolder of C:\Temp, the file is C:\Temp\DesSerial\Serial.dat.
		/// </summary>
		private void SaveSerial()
		{
			string path = PriviZo.SDK.Utility.Folder.TempFolder;
			string tempFolder;
			tempFolder = Path.Combine(path, "DesSerial") + Path.DirectorySeparatorChar;
			PriviZo.SDK.Utility.Folder.CheckFolder(tempFolder);

			// A failed delete is ignored. Serialize still writes the file afterwards.
			try
			{
				if (File.Exists(tempFolder + "Serial.dat"))
				{
					File.Delete(tempFolder + "Serial.dat");
				}
			}
			catch { }
			// The file holds one row in a single "Serial" column.
			DataTable dtSerial = new DataTable();
			dtSerial.Columns.Add("Serial", System.Type.GetType("System.String"));
            dtSerial.Rows.Add(destinationSerial);
			PriviZo.SDK.Utility.Common.Serialize<DataTable>(tempFolder + "Serial.dat", dtSerial);
		}

		#endregion

		/// <summary>
		/// Runs detection again with lastType as the hint and branches on the returned type. For
		/// example, lastType 3 with a returned Type of 3 opens the Android exporter and then the
		/// iPhone import.
		/// </summary>
		private void btnSure_Click(object sender, EventArgs e)
		{
            // The returned Type replaces phoneType. DriverInfo is read again in the type 4 branch.
            DeviceResult result = DataTransportHelper.GetOldDeviceType(lastType);
            this.phoneType = result.Type;
			if (this.phoneType == 0)
			{
				MessageBox.Show(ndResource.Language.GetString("DataTransport.Message.NoPhone"),
				   ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}
			else if (this.phoneType == 1 && (ndMobile.Serial != destinationSerial || ndMobile.ConnectMode == ConnectMode.Recovery))
			{
				try
				{
					// The form closes before the modal wizards open. Closing unhooks and disposes
					// the detection window.
					this.Close();
					string langFile = ndResource.Language.CurrentLanguage.LangFile;
					string Serial = ndMobile.Serial;
					string tempFolder = PriviZo.SDK.Utility.Folder.TempFolder;
					// The iPhone export selects six data kinds. The other exporters also add Task.
					ExportOption option = ExportOption.Book | ExportOption.Calendar | ExportOption.Sms |
					   ExportOption.Call | ExportOption.Music | ExportOption.Photo;

					// The export wizard may change tempFolder through ref. Import reads from that
					// returned folder and runs only after an OK export.
					if (DialogResult.OK == iPhoneExportForm.ShowDialog(ref tempFolder,
						langFile, iPhoneExportSyncGuide.PlatForm.iPhone, option, true))
					{
						bool IsBytime = false;
						// The import wizard writes to the target through ndMobile. Its IsBytime
						// output is not read here.
						iPhoneImportForm.ShowDialog(tempFolder, langFile, ndMobile, ndResource, out IsBytime);
					}
				}
				catch (Exception ex)
				{
					DataTransportHelper.ShowFailure(ndResource, ex);
				}
			}
			else if (this.phoneType == 1 && ndMobile.Serial == destinationSerial)
			{
				MessageBox.Show(ndResource.Language.GetString("DataTransport.Message.NoPhone"),
				   ndResource.Language.GetString("Common.Message.Info"), MessageBoxButtons.OK, MessageBoxIcon.Information);
				return;
			}
			else if (this.phoneType == 2)
			{
				try
				{
					this.Close();
					string langFile = ndResource.Language.CurrentLanguage.LangFile;
					string tempFolder = PriviZo.SDK.Utility.Folder.TempFolder;
					// Type 2 uses the generic mobile exporter with the PhoneSystem platform.
					MobileSyncGuide.ExportOption option = MobileSyncGuide.ExportOption.Book | MobileSyncGuide.ExportOption.Calendar | MobileSyncGuide.ExportOption.Sms |
					   MobileSyncGuide.ExportOption.Task | MobileSyncGuide.ExportOption.Call | MobileSyncGuide.ExportOption.Music | MobileSyncGuide.ExportOption.Photo;

					if (DialogResult.OK == MobileSyncGuide.MobileExportForm.ShowDialog(ref tempFolder,
						langFile, MobileSyncGuide.MobileExportForm.PlatForm.PhoneSystem, option))
					{
						bool IsBytime = false;
						iPhoneImportForm.ShowDialog(tempFolder, langFile,
							this.ndMobile, this.ndResource, out IsBytime);
					}
				}
				catch (Exception ex)
				{
					DataTransportHelper.ShowFailure(ndResource, ex);
				}
			}
			else if (this.phoneType == 3)
			{
				try
				{
					this.Close();
					string langFile = ndResource.Language.CurrentLanguage.LangFile;
					string tempFolder = PriviZo.SDK.Utility.Folder.TempFolder;
					// Type 3 uses the Android exporter.
					AndoridSyncGuide.ExportOption option = AndoridSyncGuide.ExportOption.Book | AndoridSyncGuide.ExportOption.Calendar | AndoridSyncGuide.ExportOption.Sms |
					   AndoridSyncGuide.ExportOption.Task | AndoridSyncGuide.ExportOption.Call | AndoridSyncGuide.ExportOption.Music | AndoridSyncGuide.ExportOption.Photo;

					if (DialogResult.OK == AndoridSyncGuide.AndroidExportForm.ShowDialog(ref tempFolder,
						langFile, AndoridSyncGuide.PlatForm.Android, option))
					{
						bool IsBytime = false;
						iPhoneImportForm.ShowDialog(tempFolder, langFile,
							this.ndMobile, this.ndResource, out IsBytime);
					}
				}
				catch (Exception ex)
				{
					DataTransportHelper.ShowFailure(ndResource, ex);
				}
			}
			else if (this.phoneType == 4)
			{
				try
				{
					this.Close();
					string langFile = ndResource.Language.CurrentLanguage.LangFile;
					string tempFolder = PriviZo.SDK.Utility.Folder.TempFolder;
					// Type 4 covers two exporters, chosen by the driver reported in the detection
					// result.
					if (DriverHelper.IsS40(result.DriverInfo))
					{
						// DriverInfo comes from the same result that set phoneType, so the
						// exporter choice matches this detection.
						if (DialogResult.OK == S40ExportSyncGuide.S40ExportForm.ShowDialog(ref tempFolder,
							langFile))
						{
							bool IsBytime = false;
							DialogResult iResult = iPhoneImportForm.ShowDialog(tempFolder, langFile,
								this.ndMobile, this.ndResource, out IsBytime);
						}
					}
					else
					{
						if (DialogResult.OK == SymbianDevice.SymbianExportForm.ShowDialog(ref tempFolder,
							langFile))
						{
							bool IsBytime = false;
							DialogResult iResult = iPhoneImportForm.ShowDialog(tempFolder, langFile,
								this.ndMobile, this.ndResource, out IsBytime);
						}
					}
				}
				catch (Exception ex)
				{
					DataTransportHelper.ShowFailure(ndResource, ex);
				}
			}

		}
        /// <summary>
        /// An iPhone driver is taken as an old phone only in recovery mode. In normal mode
        /// ConnectEvent handles it by serial.
        /// </summary>
        void FrmMsg_OnDriverDetch(DriverInfo driInfo)
        {
            // Only the four recognised driver cases change the prompt. Any other driver type
            // leaves the picture, lastType and label as they were.
            bool bChange = false;
            if (driInfo.DriverType == DriverType.WP7)
            {
                // WP7 drivers share type 2 and its picture.
                picBoxPhone.Image = Properties.Resources.wm;
                lastType = 2;
                bChange = true;
            }
            else if (driInfo.DriverType == DriverType.Android)
            {
                picBoxPhone.Image = Properties.Resources.android;
                lastType = 3;
                bChange = true;
            }
            else if (driInfo.DriverType == DriverType.Symbian)
            {
                picBoxPhone.Image = Properties.Resources.s60;
                lastType = 4;
                bChange = true;
            }
			else if (driInfo.DriverType == DriverType.iPhone && ndMobile.ConnectMode == ConnectMode.Recovery)
			{
				picBoxPhone.Image = Properties.Resources.iphone;
				lastType = 1;
				bChange = true;
			}
            if (bChange)
            {
                this.lblOldPhone.Text = ndResource.Language.GetString("DataTransport.Message.Sure");
            }
        }

        /// <summary>
        /// Unhooking before Dispose stops detection callbacks into a closing form.
        /// </summary>
        private void ConnectForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Unhooks both event sources so neither calls back into this form after it closes.
            frmMsg.OnDriverDetch -= new DoDriverDetchHandler(FrmMsg_OnDriverDetch);
            frmMsg.Dispose();
            ndMobile.ConnectEvent -= new iPhoneConnectEventHandler(ndMobile_ConnectEvent);
        }

        /// <summary>
        /// Runs detection here and then again inside btnSure_Click. Each call passes lastType as
        /// the hint.
        /// </summary>
        private void picBoxPhone_Click(object sender, EventArgs e)
        {
            // With no old phone, or only the target iPhone connected and not in recovery, a click
            // falls back to manual choice. Otherwise it behaves like the confirm button.
            phoneType = DataTransportHelper.GetOldDeviceType(lastType).Type;
            if (phoneType == 0 
				|| (phoneType == 1 && ndMobile.Serial == destinationSerial && ndMobile.ConnectMode != ConnectMode.Recovery))
            {
                btnManualChoose_Click(btnManualChoose, new EventArgs());
            }
            else
            {
                // btnSure_Click ignores its sender, so a plain object is enough here.
                btnSure_Click(new object(), new EventArgs());
            }
        }

        /// <summary>
        /// A parameterless delegate, so Invoke can run the UI update on the form's thread.
        /// </summary>
        private delegate void ThreadInvoke();
    }
}
