/*
 * Covers moving an S40 phone's data to the target iPhone, through both the auto-connect confirm
 * and the manual choice window, and the case where the phone is pulled out mid-wizard.
 * PlugS40WithData gives the phone a Data folder holding one contact and two .dat files, each with
 * content that names its own file, so every item can be traced onto the target. AnswerS40Wizard
 * arms a timer before the click that opens the modal wizard and answers it page by page, reading
 * the wizard's private currentStep. These tests rely on the class's constructor, which plugs
 * iPhone_TARGET first.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using S40ExportSyncGuide;
using Xunit;

namespace Backend.Tests
{
    /// <summary>Moving a Nokia S40 phone's data onto the target iPhone through the S40 wizard (013).</summary>
    public partial class DataTransportTests
    {
        /// <summary>
        /// Paths relative to the phone's Data folder. Their order matters: index 1 is SMS.dat,
        /// which is left out by unticking row 1 of the wizard's list.
        /// </summary>
        private static readonly string[] S40Items = { Path.Combine("Contact", "Ann.vcf"), "SMS.dat", "CallHistory.dat" };

        private static string PlugS40WithData()
        {
            string phone = Devices.Plug("S40_N1");
            Directory.CreateDirectory(Path.Combine(phone, "Data", "Contact"));
            foreach (string item in S40Items)
            {
                // Each file's content is its own relative path plus a suffix, so the check on the
                // target shows which file arrived where.
                File.WriteAllText(Path.Combine(phone, "Data", item), item + " of the S40 phone");
            }
            return phone;
        }

        private Control OpenAutoConnectFormOnS40()
        {
            Form form = OpenAutoConnectForm();
            PlugS40WithData();
            Label lblOldPhone = Wizards.Field<Label>(form, "lblOldPhone");
            // Waits for the confirm text before handing back the Sure button, so the S40 phone has
            // been recognised as the old phone.
            Devices.WaitFor(() => lblOldPhone.Text == resource.Language.GetString("DataTransport.Message.Sure"));
            return Wizards.Field<Control>(form, "btnSure");
        }

        /// <summary>
        /// Answers the S40 wizard once it shows: on the item page unticks the items at the given
        /// places and clicks Next, or hands the page to onItems; on the finish page clicks Next.
        /// </summary>
        private static void AnswerS40Wizard(int[] untick, Action<S40ExportForm> onItems = null)
        {
            Timer timer = new Timer { Interval = 100 };
            timer.Tick += delegate
            {
                S40ExportForm form = Application.OpenForms.OfType<S40ExportForm>().FirstOrDefault(f => f.Visible);
                if (form == null) return;
                OperationStep step = Wizards.Field<OperationStep>(form, "currentStep");
                if (step == OperationStep.SelectItems)
                {
                    // Unticking repeats on every tick while this page shows. Setting Checked false
                    // again is harmless.
                    foreach (int i in untick) Wizards.Field<ListView>(form, "lvwExport").Items[i].Checked = false;
                    if (onItems != null)
                    {
                        // The timer is stopped before the handover, so the test's own action
                        // drives the rest of the wizard without the timer clicking Next as well.
                        timer.Dispose();
                        onItems(form);
                    }
                    else Wizards.Click(Wizards.Field<Control>(form, "btnNext"));
                }
                else if (step == OperationStep.Finished)
                {
                    // Stopped so the closed wizard is not looked up again. Next on the finish page
                    // ends the wizard.
                    timer.Dispose();
                    Wizards.Click(Wizards.Field<Control>(form, "btnNext"));
                }
            };
            timer.Start();
        }

        private static string TargetData(string item)
        {
            return Path.Combine(Devices.Folder, "iPhone_TARGET", "Data", item);
        }

        [Fact]
        public void ConfirmMovesAnS40PhonesContactsMessagesAndCallLogOntoTheTarget()
        {
            Control btnSure = OpenAutoConnectFormOnS40();
            // An empty array leaves every item ticked.
            AnswerS40Wizard(new int[0]);
            // Armed before the click, because the click blocks until the import window is
            // answered.
            Func<string> moved = Wizards.CloseWhenOpen("iPhoneImportForm");
            Wizards.Click(btnSure);

            Assert.Contains("CallHistory.dat", moved());
            foreach (string item in S40Items)
            {
                // Every item arrives on the target with its content unchanged.
                Assert.Equal(item + " of the S40 phone", File.ReadAllText(TargetData(item)));
            }
        }

        [Fact]
        public void ManualChoiceOfS40LeavesOutAnUntickedItemAndBacksUpTheOthers()
        {
            Form select = OpenManualChoice();
            PlugS40WithData();
            string backup = EmptyWebBackup();

            AnswerS40Wizard(new[] { 1 });    // the messages
            // BackUp ticks the import window's backup box, so the moved items are also uploaded to
            // the web backup folder.
            Func<string> moved = Wizards.CloseWhenOpen("iPhoneImportForm", BackUp);
            Wizards.Click(Wizards.Field<Control>(select, "btn_ExportFromS40"));

            Assert.Contains("Contact", moved());
            Assert.True(File.Exists(TargetData(S40Items[0])));
            Assert.True(File.Exists(TargetData("CallHistory.dat")));
            Assert.False(File.Exists(TargetData("SMS.dat")));
            // Exactly one upload folder is expected. Each item sits in its own subfolder named
            // Item plus the item's name.
            string uploaded = Directory.GetDirectories(backup).Single();
            Assert.Equal("CallHistory.dat of the S40 phone", File.ReadAllText(Path.Combine(uploaded, "ItemCallHistory", "CallHistory.dat")));
        }

        [Fact]
        public void S40PhonePulledOutBeforeNextLeavesTheWizardWaitingForIt()
        {
            Control btnSure = OpenAutoConnectFormOnS40();
            bool waiting = false;
            AnswerS40Wizard(new int[0], form =>
            {
                // The phone is unplugged while the item page is still showing, just before Next is
                // clicked.
                Devices.Unplug("S40_N1");
                Wizards.Click(Wizards.Field<Control>(form, "btnNext"));
                // Only true when the wizard is back on the connect panel with Next disabled,
                // waiting for the phone.
                waiting = Wizards.Field<Control>(form, "pnl_step_ConnectState").Visible && !Wizards.Field<Control>(form, "btnNext").Enabled;
                // Cancel ends the wizard, so the click on Sure returns without any import.
                Wizards.Click(Wizards.Field<Control>(form, "nd_btn_Cancel"));
            });
            Wizards.Click(btnSure);

            Assert.True(waiting, "the wizard did not go back to waiting for the phone");
            // No Data folder on the target means nothing was copied.
            Assert.False(Directory.Exists(Path.GetDirectoryName(TargetData("SMS.dat"))));
        }
    }
}
