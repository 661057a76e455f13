using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

using ndFunctions = PriviZo.Functions;

namespace PriviZo.Functions.DataTransport
{
    /// <summary>
    /// 手机连接方式选择界面
    /// </summary>
    public partial class SelectConnectForm : PriviZo.Windows.Forms.ndGuiBaseForm
    {
        #region Component Designer generated code
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components;
        internal PriviZo.Windows.Controls.ndButton btn_ExportFromWM;
        #endregion

        #region Dispose
        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #endregion

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SelectConnectForm));
            this.btn_ExportFromWM = new PriviZo.Windows.Controls.ndButton();
            this.btn_minimize = new PriviZo.Windows.Controls.ndButton();
            this.btn_close = new PriviZo.Windows.Controls.ndButton();
            this.btn_exit = new PriviZo.Windows.Controls.ndButton();
            this.btn_ExportFromiPhone = new PriviZo.Windows.Controls.ndButton();
            this.btn_ExportFromAndroid = new PriviZo.Windows.Controls.ndButton();
            this.btn_ExportFromNokia = new PriviZo.Windows.Controls.ndButton();
            this.btn_ExportFromS40 = new PriviZo.Windows.Controls.ndButton();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromWM)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_minimize)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_close)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_exit)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromiPhone)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromAndroid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromNokia)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromS40)).BeginInit();
            this.SuspendLayout();
            // 
            // btn_ExportFromWM
            // 
            this.btn_ExportFromWM.BackColor = System.Drawing.Color.Transparent;
            this.btn_ExportFromWM.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromWM.Location = new System.Drawing.Point(26, 141);
            this.btn_ExportFromWM.Name = "btn_ExportFromWM";
            this.btn_ExportFromWM.ndAutoSize = false;
            this.btn_ExportFromWM.ndIconHoldPlace = true;
            this.btn_ExportFromWM.ndIconImage = global::PriviZo.Functions.DataTransport.Properties.Resources.wm_to_ip;
            this.btn_ExportFromWM.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromWM.ndIconMore = false;
            this.btn_ExportFromWM.ndImageMouseDown = null;
            this.btn_ExportFromWM.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.Item_Selected;
            this.btn_ExportFromWM.ndImageMouseLeave = null;
            this.btn_ExportFromWM.ndShowToolTipOnButton = true;
            this.btn_ExportFromWM.ndSplit = "20,20,20,20";
            this.btn_ExportFromWM.ndText = "#从Windows Mobile导入资料到iPhone";
            this.btn_ExportFromWM.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromWM.ndTextColor = System.Drawing.Color.Green;
            this.btn_ExportFromWM.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromWM.ndToolTip = "#从Windows Mobile导入联系人、短信、通话记录等资料";
            this.btn_ExportFromWM.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_ExportFromWM.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_ExportFromWM.Size = new System.Drawing.Size(400, 58);
            this.btn_ExportFromWM.TabIndex = 1;
            this.btn_ExportFromWM.TabStop = false;
            this.btn_ExportFromWM.Click += new System.EventHandler(this.btn_ExportFromWM_Click);
            // 
            // btn_minimize
            // 
            this.btn_minimize.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.btn_minimize.BackColor = System.Drawing.Color.Transparent;
            this.btn_minimize.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_minimize.Location = new System.Drawing.Point(397, 8);
            this.btn_minimize.Name = "btn_minimize";
            this.btn_minimize.ndAutoSize = false;
            this.btn_minimize.ndIconHoldPlace = true;
            this.btn_minimize.ndIconImage = null;
            this.btn_minimize.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btn_minimize.ndIconMore = false;
            this.btn_minimize.ndImageMouseDown = global::PriviZo.Functions.DataTransport.Properties.Resources.minimize_d;
            this.btn_minimize.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.minimize_h;
            this.btn_minimize.ndImageMouseLeave = global::PriviZo.Functions.DataTransport.Properties.Resources.minimize;
            this.btn_minimize.ndShowToolTipOnButton = false;
            this.btn_minimize.ndSplit = "3,3,3,3";
            this.btn_minimize.ndText = "";
            this.btn_minimize.ndTextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btn_minimize.ndTextColor = System.Drawing.Color.White;
            this.btn_minimize.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_minimize.ndToolTip = "";
            this.btn_minimize.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_minimize.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_minimize.Size = new System.Drawing.Size(21, 21);
            this.btn_minimize.TabIndex = 5;
            this.btn_minimize.TabStop = false;
            // 
            // btn_close
            // 
            this.btn_close.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right;
            this.btn_close.BackColor = System.Drawing.Color.Transparent;
            this.btn_close.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_close.Location = new System.Drawing.Point(421, 8);
            this.btn_close.Name = "btn_close";
            this.btn_close.ndAutoSize = false;
            this.btn_close.ndIconHoldPlace = true;
            this.btn_close.ndIconImage = null;
            this.btn_close.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btn_close.ndIconMore = false;
            this.btn_close.ndImageMouseDown = global::PriviZo.Functions.DataTransport.Properties.Resources.close_d;
            this.btn_close.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.close_h;
            this.btn_close.ndImageMouseLeave = global::PriviZo.Functions.DataTransport.Properties.Resources.close;
            this.btn_close.ndShowToolTipOnButton = false;
            this.btn_close.ndSplit = "3,3,3,3";
            this.btn_close.ndText = "";
            this.btn_close.ndTextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btn_close.ndTextColor = System.Drawing.Color.White;
            this.btn_close.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_close.ndToolTip = "";
            this.btn_close.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_close.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_close.Size = new System.Drawing.Size(21, 21);
            this.btn_close.TabIndex = 4;
            this.btn_close.TabStop = false;
            // 
            // btn_exit
            // 
            this.btn_exit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btn_exit.BackColor = System.Drawing.Color.Transparent;
            this.btn_exit.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_exit.Location = new System.Drawing.Point(361, 431);
            this.btn_exit.Name = "btn_exit";
            this.btn_exit.ndAutoSize = false;
            this.btn_exit.ndIconHoldPlace = true;
            this.btn_exit.ndIconImage = null;
            this.btn_exit.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btn_exit.ndIconMore = false;
            this.btn_exit.ndImageMouseDown = global::PriviZo.Functions.DataTransport.Properties.Resources.button_d;
            this.btn_exit.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.button_h;
            this.btn_exit.ndImageMouseLeave = global::PriviZo.Functions.DataTransport.Properties.Resources.button;
            this.btn_exit.ndShowToolTipOnButton = false;
            this.btn_exit.ndSplit = "3,3,3,3";
            this.btn_exit.ndText = "#关闭";
            this.btn_exit.ndTextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btn_exit.ndTextColor = System.Drawing.Color.White;
            this.btn_exit.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_exit.ndToolTip = "";
            this.btn_exit.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_exit.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_exit.Size = new System.Drawing.Size(73, 26);
            this.btn_exit.TabIndex = 6;
            this.btn_exit.TabStop = false;
            // 
            // btn_ExportFromiPhone
            // 
            this.btn_ExportFromiPhone.BackColor = System.Drawing.Color.Transparent;
            this.btn_ExportFromiPhone.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromiPhone.Location = new System.Drawing.Point(26, 71);
            this.btn_ExportFromiPhone.Name = "btn_ExportFromiPhone";
            this.btn_ExportFromiPhone.ndAutoSize = false;
            this.btn_ExportFromiPhone.ndIconHoldPlace = true;
            this.btn_ExportFromiPhone.ndIconImage = ((System.Drawing.Image)(resources.GetObject("btn_ExportFromiPhone.ndIconImage")));
            this.btn_ExportFromiPhone.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromiPhone.ndIconMore = false;
            this.btn_ExportFromiPhone.ndImageMouseDown = null;
            this.btn_ExportFromiPhone.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.Item_Selected;
            this.btn_ExportFromiPhone.ndImageMouseLeave = null;
            this.btn_ExportFromiPhone.ndShowToolTipOnButton = true;
            this.btn_ExportFromiPhone.ndSplit = "20,20,20,20";
            this.btn_ExportFromiPhone.ndText = "#从iPhone导入资料到iPhone";
            this.btn_ExportFromiPhone.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromiPhone.ndTextColor = System.Drawing.Color.Green;
            this.btn_ExportFromiPhone.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromiPhone.ndToolTip = "#从iPhone导入联系人、短信、通话记录等资料";
            this.btn_ExportFromiPhone.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_ExportFromiPhone.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_ExportFromiPhone.Size = new System.Drawing.Size(400, 58);
            this.btn_ExportFromiPhone.TabIndex = 7;
            this.btn_ExportFromiPhone.TabStop = false;
            this.btn_ExportFromiPhone.Click += new System.EventHandler(this.btn_ExportFromiPhone_Click);
            // 
            // btn_ExportFromAndroid
            // 
            this.btn_ExportFromAndroid.BackColor = System.Drawing.Color.Transparent;
            this.btn_ExportFromAndroid.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromAndroid.Location = new System.Drawing.Point(26, 211);
            this.btn_ExportFromAndroid.Name = "btn_ExportFromAndroid";
            this.btn_ExportFromAndroid.ndAutoSize = false;
            this.btn_ExportFromAndroid.ndIconHoldPlace = true;
            this.btn_ExportFromAndroid.ndIconImage = global::PriviZo.Functions.DataTransport.Properties.Resources.ad_to_ip;
            this.btn_ExportFromAndroid.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromAndroid.ndIconMore = false;
            this.btn_ExportFromAndroid.ndImageMouseDown = null;
            this.btn_ExportFromAndroid.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.Item_Selected;
            this.btn_ExportFromAndroid.ndImageMouseLeave = null;
            this.btn_ExportFromAndroid.ndShowToolTipOnButton = true;
            this.btn_ExportFromAndroid.ndSplit = "20,20,20,20";
            this.btn_ExportFromAndroid.ndText = "#从Android导入资料到iPhone";
            this.btn_ExportFromAndroid.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromAndroid.ndTextColor = System.Drawing.Color.Green;
            this.btn_ExportFromAndroid.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromAndroid.ndToolTip = "#从Android导入联系人、短信、通话记录等资料";
            this.btn_ExportFromAndroid.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_ExportFromAndroid.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_ExportFromAndroid.Size = new System.Drawing.Size(400, 58);
            this.btn_ExportFromAndroid.TabIndex = 8;
            this.btn_ExportFromAndroid.TabStop = false;
            this.btn_ExportFromAndroid.Click += new System.EventHandler(this.btn_ExportFromAndroid_Click);
            // 
            // btn_ExportFromNokia
            // 
            this.btn_ExportFromNokia.BackColor = System.Drawing.Color.Transparent;
            this.btn_ExportFromNokia.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromNokia.Location = new System.Drawing.Point(26, 281);
            this.btn_ExportFromNokia.Name = "btn_ExportFromNokia";
            this.btn_ExportFromNokia.ndAutoSize = false;
            this.btn_ExportFromNokia.ndIconHoldPlace = true;
            this.btn_ExportFromNokia.ndIconImage = global::PriviZo.Functions.DataTransport.Properties.Resources.nokia_to_ip;
            this.btn_ExportFromNokia.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromNokia.ndIconMore = false;
            this.btn_ExportFromNokia.ndImageMouseDown = null;
            this.btn_ExportFromNokia.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.Item_Selected;
            this.btn_ExportFromNokia.ndImageMouseLeave = null;
            this.btn_ExportFromNokia.ndShowToolTipOnButton = true;
            this.btn_ExportFromNokia.ndSplit = "20,20,20,20";
            this.btn_ExportFromNokia.ndText = "#从Symbian导入资料到iPhone";
            this.btn_ExportFromNokia.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromNokia.ndTextColor = System.Drawing.Color.Green;
            this.btn_ExportFromNokia.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromNokia.ndToolTip = "#从Symbian导入联系人、短信、通话记录等资料";
            this.btn_ExportFromNokia.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_ExportFromNokia.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_ExportFromNokia.Size = new System.Drawing.Size(400, 58);
            this.btn_ExportFromNokia.TabIndex = 8;
            this.btn_ExportFromNokia.TabStop = false;
            this.btn_ExportFromNokia.Click += new System.EventHandler(this.btn_ExportFromNokia_Click);
            // 
            // btn_ExportFromS40
            // 
            this.btn_ExportFromS40.BackColor = System.Drawing.Color.Transparent;
            this.btn_ExportFromS40.Font = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromS40.Location = new System.Drawing.Point(26, 351);
            this.btn_ExportFromS40.Name = "btn_ExportFromS40";
            this.btn_ExportFromS40.ndAutoSize = false;
            this.btn_ExportFromS40.ndIconHoldPlace = true;
            this.btn_ExportFromS40.ndIconImage = global::PriviZo.Functions.DataTransport.Properties.Resources.nokia_to_ip;
            this.btn_ExportFromS40.ndIconImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromS40.ndIconMore = false;
            this.btn_ExportFromS40.ndImageMouseDown = null;
            this.btn_ExportFromS40.ndImageMouseHover = global::PriviZo.Functions.DataTransport.Properties.Resources.Item_Selected;
            this.btn_ExportFromS40.ndImageMouseLeave = null;
            this.btn_ExportFromS40.ndShowToolTipOnButton = true;
            this.btn_ExportFromS40.ndSplit = "20,20,20,20";
            this.btn_ExportFromS40.ndText = "#从Nokia S40 导入资料到iPhone";
            this.btn_ExportFromS40.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btn_ExportFromS40.ndTextColor = System.Drawing.Color.Green;
            this.btn_ExportFromS40.ndTextFont = new System.Drawing.Font("宋体", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.btn_ExportFromS40.ndToolTip = "#从Nokia S40 导入联系人、短信、通话记录等资料";
            this.btn_ExportFromS40.ndToolTipColor = System.Drawing.Color.FromArgb(((int)(((byte)(122)))), ((int)(((byte)(117)))), ((int)(((byte)(117)))));
            this.btn_ExportFromS40.ndToolTipFont = new System.Drawing.Font("宋体", 9F);
            this.btn_ExportFromS40.Size = new System.Drawing.Size(400, 58);
            this.btn_ExportFromS40.TabIndex = 9;
            this.btn_ExportFromS40.TabStop = false;
            this.btn_ExportFromS40.Click += new System.EventHandler(this.btn_ExportFromS40_Click);
            // 
            // SelectConnectForm
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(450, 467);
            this.Controls.Add(this.btn_ExportFromS40);
            this.Controls.Add(this.btn_ExportFromNokia);
            this.Controls.Add(this.btn_ExportFromAndroid);
            this.Controls.Add(this.btn_ExportFromiPhone);
            this.Controls.Add(this.btn_exit);
            this.Controls.Add(this.btn_minimize);
            this.Controls.Add(this.btn_close);
            this.Controls.Add(this.btn_ExportFromWM);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.MinimumSize = new System.Drawing.Size(160, 115);
            this.Name = "SelectConnectForm";
            this.ndGuiBackground = global::PriviZo.Functions.DataTransport.Properties.Resources.background_white;
            this.ndSplit = "140,60,20,55";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromWM)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_minimize)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_close)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_exit)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromiPhone)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromAndroid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromNokia)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btn_ExportFromS40)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        private PriviZo.Windows.Controls.ndButton btn_minimize;
        private PriviZo.Windows.Controls.ndButton btn_close;
        private PriviZo.Windows.Controls.ndButton btn_exit;
        internal PriviZo.Windows.Controls.ndButton btn_ExportFromiPhone;
        internal PriviZo.Windows.Controls.ndButton btn_ExportFromAndroid;
        internal PriviZo.Windows.Controls.ndButton btn_ExportFromNokia;
        internal PriviZo.Windows.Controls.ndButton btn_ExportFromS40;
        private PriviZo.Mobile.iPhone.iPhoneInterface ndMobile;
    }
}
