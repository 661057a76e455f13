/*
 * A settings dialog for news updates that shows the values loaded from RssSettingUtility and
 * writes the user's choices back to it. On init, loadIni fills the controls, and their
 * CheckedChanged handlers enable or disable the matching labels and number boxes. OK copies every
 * control into the shared rssSetting object, saves it, and closes. Any close, whether from OK or
 * Exit, runs OnFormClosed, which saves once more if the reminder flag was still unset.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using PriviZo.Windows.Controls;
using PriviZo.Windows.Forms;

using CalsaDex.Functions.RssNews.RssUtility;

namespace CalsaDex.Functions.RssNews
{
    public partial class RssSetting : ndGuiBaseForm
    {
        /// <summary>
        /// Shared by loadIni, btnOK_Click and OnFormClosed, so all of them read and save the same
        /// instance.
        /// </summary>
        private RssSettingUtility rssSetting = new RssSettingUtility();
        public RssSetting(ResourceInterface iResource)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

            this.ndResource = iResource;
		}


		#region Protected Methods

        protected override void InitControls()
        {
            base.InitControls();

            // Runs after the base init so the loaded values overwrite the designer defaults.
            loadIni();
        }
        
        protected override void SetSkinInterface()
        {
            base.SetSkinInterface();

            SetBottomButtonSkin(btnOK);
            SetBottomButtonSkin(btn_exit);
        }

        protected override void SetInterface()
        {
            base.SetInterface();

            this.Text = ndResource.Language.GetString("Common.Button.Setting");

            btnOK.Text = ndResource.Language.GetString("Common.Button.OK");
            btn_exit.Text = ndResource.Language.GetString("Common.Button.Exit");

            rbUpdateByUser.Text = ndResource.Language.GetString("RssNews.Button.UpdateByUser");
            rbUpdateAlrm.Text = ndResource.Language.GetString("RssNews.Button.UpdateAlarm");
            rbAutoUpdate.Text = ndResource.Language.GetString("RssNews.Button.UpdateWithoutAlarm");
            lblDeleteNews.Text = ndResource.Language.GetString("RssNews.Label.DeleteNew");
            lblMiniute.Text = ndResource.Language.GetString("RssNews.Label.UpdateTime");
            lblUpdateMode.Text = ndResource.Language.GetString("RssNews.Label.UpdateMode");
            lblFirstUpdate.Text = ndResource.Language.GetString("RssNews.Label.UpdateAfterConnect");
            lblLoadImage.Text = ndResource.Language.GetString("RssNews.Button.LoadImages");
            lblDeleteUnBooked.Text = ndResource.Language.GetString("RssNews.Label.DeleteUnBooked");
        }
       
		#endregion
        
        #region Public Methods
        public override bool IsUseable()
        {
            return false;
        }

        #endregion        
 
        #region Protected Methods
        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            // Fires on every close, including Exit without saving, so after the first time the
            // dialog is shown the flag is persisted as true.
            if (!rssSetting.HaveRemindSet)
            {
                rssSetting.HaveRemindSet = true;
                rssSetting.saveIni();
            }

            base.OnFormClosed(e);
        }
        #endregion       
 
        #region Private Methods

        private void loadIni()
        {   
            rssSetting.loadIni();

            // Values other than 1, 2 or 3 match no case, so the designer default (rbUpdateByUser
            // checked) stays.
            switch (rssSetting.UpdateMode)
            {
                case 1:
                    rbUpdateAlrm.Checked = true;
                    break;
                case 2:
                    rbAutoUpdate.Checked = true;
                    break;
                case 3:
                    rbUpdateByUser.Checked = true;
                    break;
            }
            // For example, an UpdateTime of 600 gives 10, and 12 gives 0.2. A result below the
            // control's Minimum is raised to Minimum so that the assignment is accepted.
            decimal iValue = rssSetting.UpdateTime / 60m;
            numudMinitue.Value = (iValue < numudMinitue.Minimum) ? numudMinitue.Minimum : iValue;
            // Setting Checked to true fires the CheckedChanged handlers, which enable the related
            // labels. False leaves them as the designer set them, which is disabled.
            cbDeleteNews.Checked = rssSetting.IsDelete;
            cbFirstUpdate.Checked = rssSetting.FirstUpdate;
            numuDeleteDay.Value = rssSetting.DeleteDays;
            cbLoadImage.Checked = rssSetting.IsLoadImages;
            cbDeleteUnBooked.Checked = rssSetting.DeleteUnbooked;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // Mirrors the mapping in loadIni. Any state other than the two automatic options is
            // stored as 3.
            if (rbUpdateAlrm.Checked)
            {
                rssSetting.UpdateMode = 1;
            }
            else if (rbAutoUpdate.Checked)
            {
                rssSetting.UpdateMode = 2;
            }
            else
            {
                rssSetting.UpdateMode = 3;
            }
            // The number box value is stored unchanged, in the same unit it displays, not
            // multiplied back by 60.
            rssSetting.UpdateInterval = numudMinitue.Value;
            rssSetting.IsDelete = cbDeleteNews.Checked;
            rssSetting.DeleteDays = numuDeleteDay.Value;
            rssSetting.FirstUpdate = cbFirstUpdate.Checked;
            rssSetting.IsLoadImages = cbLoadImage.Checked;
            rssSetting.DeleteUnbooked = cbDeleteUnBooked.Checked;
            // The check is restarted only when saving succeeds. The form closes either way.
            if (rssSetting.saveIni())
            {
                StaticCheckClass.BeginCheck(false);
            }
            this.Close();
        }
        private void btn_exit_Click(object sender, EventArgs e)
        {
            this.Close();
        }
        private void cbLoadImage_CheckedChanged(object sender, EventArgs e)
        {
            lblLoadImage.Enabled = cbLoadImage.Checked;
        }

        private void cbFirstUpdate_CheckedChanged(object sender, EventArgs e)
        {
            lblFirstUpdate.Enabled = cbFirstUpdate.Checked;
        }

        private void cbDeleteUnBooked_CheckedChanged(object sender, EventArgs e)
        {
            lblDeleteUnBooked.Enabled = cbDeleteUnBooked.Checked;
        }

        /// <summary>
        /// The day count is editable only while auto-delete is on.
        /// </summary>
        private void cbDeleteNews_CheckedChanged(object sender, EventArgs e)
        {
            lblDeleteNews.Enabled = cbDeleteNews.Checked;
            numuDeleteDay.Enabled = cbDeleteNews.Checked;
        }

        /// <summary>
        /// Wired to all three radio buttons, so any mode change updates the interval controls. They
        /// are enabled only when a mode other than manual is selected.
        /// </summary>
        private void rbUpdateByUser_CheckedChanged(object sender, EventArgs e)
        {
            if (rbUpdateByUser.Checked)
            {
                lblMiniute.Enabled = false;
                numudMinitue.Enabled = false;
            }
            else
            {
                lblMiniute.Enabled = true;
                numudMinitue.Enabled = true;
            }
        }
        #endregion       
    }
}
