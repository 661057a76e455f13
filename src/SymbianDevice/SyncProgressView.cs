using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SymbianDevice
{
    /// <summary>
    /// Shows a SyncManager's run on a wizard's progress page, on the page's UI thread: the item
    /// being done on the main bar and label, its own progress on the sub bar and label; keeps the
    /// items that failed, and stops the run when the wizard is cancelled.
    /// </summary>
    internal class SyncProgressView
    {
        private readonly Control mOwner;
        private readonly Func<bool> mIsCancel;
        private readonly string mItemFormat;
        private readonly Label mlblMain;
        private readonly Label mlblSub;
        private readonly Action<int, int> mSetMain;
        private readonly Action<int, int> mSetSub;
        private int mCurrentItem;

        /// <summary>The names of the SyncManager's items, in its order.</summary>
        public readonly List<string> Items = new List<string>();

        public readonly List<string> FailedItems = new List<string>();

        /// <summary>
        /// setMain and setSub set a bar's value and maximum; itemFormat makes the main label of an
        /// item's name.
        /// </summary>
        public SyncProgressView(Control owner, SyncManager manager, Func<bool> isCancel, string itemFormat,
            Label lblMain, Action<int, int> setMain, Label lblSub, Action<int, int> setSub)
        {
            mOwner = owner;
            mIsCancel = isCancel;
            mItemFormat = itemFormat;
            mlblMain = lblMain;
            mSetMain = setMain;
            mlblSub = lblSub;
            mSetSub = setSub;
            manager.SyncMainProgress += SyncMainProgress;
            manager.SyncSubProgress += SyncSubProgress;
            manager.SyncSubCompleted += SyncSubCompleted;
        }

        /// <summary>
        /// Runs on the UI thread what the sync thread reports, unless the form is gone.
        /// </summary>
        public void OnUI(MethodInvoker action)
        {
            if (!mOwner.IsHandleCreated) return;
            mOwner.BeginInvoke((MethodInvoker)delegate
            {
                if (!mOwner.IsDisposed) action();
            });
        }

        private void SyncMainProgress(object sender, SyncProgressEventArgs e)
        {
            e.Cancel = mIsCancel();
            mCurrentItem = e.Step;
            OnUI(delegate
            {
                mSetMain(e.Step, Items.Count);
                mlblMain.Text = string.Format(mItemFormat, Items[e.Step]);
                mSetSub(0, 100);
                mlblSub.Text = string.Empty;
            });
        }

        private void SyncSubProgress(object sender, SyncProgressEventArgs e)
        {
            OnUI(delegate
            {
                mSetSub(e.Step, e.Total);
                mlblSub.Text = e.Step + " / " + e.Total;
            });
        }

        private void SyncSubCompleted(object sender, SyncCompletedEventArgs e)
        {
            if (e.LastErr != null)
            {
                FailedItems.Add(Items[mCurrentItem]);
            }
        }
    }
}
