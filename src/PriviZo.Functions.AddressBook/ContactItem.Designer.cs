using System.Drawing;

namespace PriviZo.Functions.AddressBook
{
    partial class ContactItem
    {
        /// <summary>
        /// 必需的设计器变量。
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.TableLayoutPanel tlp_Container;
        private GDIControlLib.Controls.FadeButton ndBtnDelete;
        private GDIControlLib.Controls.FadeButton ndBtnLabel;
        private GDIControlLib.Controls.FadeButton ndBtnEx;
        private System.Windows.Forms.TextBox txtValue;

        #region 组件设计器生成的代码

	    /// <summary>
	    /// 设计器支持所需的方法 - 不要
	    /// 使用代码编辑器修改此方法的内容。
	    /// </summary>
        private void InitializeComponent()
        {
            this.tlp_Container = new System.Windows.Forms.TableLayoutPanel();
            this.ndBtnDelete = new GDIControlLib.Controls.FadeButton();
            this.ndBtnLabel = new GDIControlLib.Controls.FadeButton();
            this.ndBtnEx = new GDIControlLib.Controls.FadeButton();
            this.txtValue = new System.Windows.Forms.TextBox();
            this.SuspendLayout();
            // 
            // tlp_Container
            // 
            this.tlp_Container.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlp_Container.ColumnCount = 3;
            this.tlp_Container.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30F));
            this.tlp_Container.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.22449F));
            this.tlp_Container.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 8.775511F));
            this.tlp_Container.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlp_Container.Location = new System.Drawing.Point(0, 0);
            this.tlp_Container.Name = "tlp_Container";
            this.tlp_Container.RowCount = 1;
            this.tlp_Container.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlp_Container.Size = new System.Drawing.Size(180, 20);
            this.tlp_Container.TabIndex = 0;
            this.tlp_Container.Controls.Add(this.ndBtnLabel, 0, 0);
            this.tlp_Container.Controls.Add(this.txtValue, 1, 0);
            this.tlp_Container.Controls.Add(this.ndBtnEx, 2, 0);
            // 
            // ndBtnDelete
            // 
            this.ndBtnDelete.Dock = System.Windows.Forms.DockStyle.Left;
            this.ndBtnDelete.Name = "ndBtnDelete";
            this.ndBtnDelete.Size = new System.Drawing.Size(18, 20);
            // 
            // ndBtnLabel
            // 
            this.ndBtnLabel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ndBtnLabel.Margin = new System.Windows.Forms.Padding(0);
            this.ndBtnLabel.Name = "ndBtnLabel";
            this.ndBtnLabel.ndTextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // txtValue
            // 
            this.txtValue.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtValue.Margin = new System.Windows.Forms.Padding(0);
            this.txtValue.Name = "txtValue";
            // 
            // ndBtnEx
            // 
            this.ndBtnEx.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ndBtnEx.Margin = new System.Windows.Forms.Padding(0);
            this.ndBtnEx.Name = "ndBtnEx";
            // 
            // ContactItem
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoScroll = true;
            this.BackColor = System.Drawing.Color.Transparent;
            this.Controls.Add(this.tlp_Container);
            this.Controls.Add(this.ndBtnDelete);
            this.Name = "ContactItem";
            this.ResumeLayout(false);

        }

	    #endregion
    }
}
