using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace Backend.Tests
{
    [Collection("Devices")]
    public class ExportWizardTests
    {
        /// <summary>
        /// Export output goes here. The wizards hand back a subfolder of it through their ref
        /// argument.
        /// </summary>
        private readonly string folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ExportWizardTests");

        /// <summary>
        /// xUnit makes a new instance for each test, so every test starts with no phones plugged in
        /// and an empty output folder.
        /// </summary>
        public ExportWizardTests()
        {
            Devices.UnplugAll();
            if (Directory.Exists(folder)) Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
        }

        [Fact]
        public void S40WizardWaitsForThePhoneAndCancels()
        {
            string exportFolder = folder;
            // Counts the open forms of that type before the wizard opens, so the count after it
            // closes can be compared.
            int watchers = Application.OpenForms.OfType<DriverDetchor.MSG_X>().Count();
            // ConnectThenCancel plugs in S40_3510 only once the connect page is visible, then
            // clicks Cancel when the item page shows.
            DialogResult result = Wizards.ConnectThenCancel<S40ExportSyncGuide.S40ExportForm>(
                () => S40ExportSyncGuide.S40ExportForm.ShowDialog(ref exportFolder, Wizards.LangFile, S40ExportSyncGuide.PlatForm.Mac,
                    S40ExportSyncGuide.ExportOption.Contact | S40ExportSyncGuide.ExportOption.Message | S40ExportSyncGuide.ExportOption.CallHistory),
                "pnl_step_ConnectState", "pnl_Step_SelectItem", "nd_btn_Cancel", "S40_3510");

            Assert.Equal(DialogResult.Cancel, result);
            Assert.True(Directory.Exists(exportFolder));
            // The folder handed back is a direct child of the folder that was passed in.
            Assert.Equal(folder, Path.GetDirectoryName(exportFolder));
            Assert.Equal(watchers, Application.OpenForms.OfType<DriverDetchor.MSG_X>().Count());    // its driver watcher closed with it
        }

        [Fact]
        public void SymbianWizardWaitsForAnS60PhoneNotAnS40AndCancels()
        {
            // An S40 phone is already present, and the wizard must still stay on its connect page
            // until the S60_N95 is plugged in.
            Devices.Plug("S40_3510");
            string exportFolder = folder;
            DialogResult result = Wizards.ConnectThenCancel<SymbianDevice.SymbianExportForm>(
                () => SymbianDevice.SymbianExportForm.ShowDialog(ref exportFolder, Wizards.LangFile, SymbianDevice.PlatForm.Mac),
                "pnlDisconnet", "pnlChooseFuncItem", "nd_btn_Cancel", "S60_N95");

            Assert.Equal(DialogResult.Cancel, result);
            Assert.True(Directory.Exists(exportFolder));
        }

        [Fact]
        public void SymbianWizardSaysWhichItemTheAgentDidNotAnswerAndExportsTheOthers()
        {
            Devices.PlugS60("S60_E61", "AgentCommands=1,4,5,16");    // an agent without the calendar (40)
            string exportFolder = folder;
            // Two steps: Next on the item page, then Next on the progress page. The returned
            // function yields the form, so its label can be read after ShowDialog returns.
            Func<SymbianDevice.SymbianExportForm> wizard = Wizards.Drive<SymbianDevice.SymbianExportForm>(
                f => Wizards.ClickOn(f, "pnlChooseFuncItem", "btnNext"), f => Wizards.ClickOn(f, "pnlExportProgress", "btnNext"));

            Assert.Equal(DialogResult.OK, SymbianDevice.SymbianExportForm.ShowDialog(ref exportFolder, Wizards.LangFile));
            Assert.Equal("These could not be exported: Calendar", Wizards.Field<Label>(wizard(), "lblMain").Text);
            Assert.False(File.Exists(Path.Combine(exportFolder, "Calendar.dat")));
            // The call history arrives byte for byte as PlugS60 wrote it.
            Assert.Equal("2010-01-02 09:00|+100|missed|0\n", File.ReadAllText(Path.Combine(exportFolder, "CallHistory.dat")));
        }

        [Fact]
        public void CancelDuringTheSymbianExportStopsIt()
        {
            Devices.PlugS60("S60_N95");
            string exportFolder = folder;
            // One step: it counts as done only when both clicks succeed in the same tick.
            Wizards.Drive<SymbianDevice.SymbianExportForm>(
                f => Wizards.ClickOn(f, "pnlChooseFuncItem", "btnNext") && Wizards.ClickOn(f, "pnlExportProgress", "nd_btn_Cancel"));

            Assert.Equal(DialogResult.Cancel, SymbianDevice.SymbianExportForm.ShowDialog(ref exportFolder, Wizards.LangFile, SymbianDevice.PlatForm.Mac));
            // The export stopped before the calendar was written.
            Assert.False(File.Exists(Path.Combine(exportFolder, "Calendar.dat")));
        }

        [Fact]
        public void AndroidWizardWaitsForThePhoneAndCancels()
        {
            string exportFolder = folder;
            DialogResult result = Wizards.ConnectThenCancel<AndoridSyncGuide.AndroidExportForm>(
                () => AndoridSyncGuide.AndroidExportForm.ShowDialog(ref exportFolder, Wizards.LangFile, AndoridSyncGuide.PlatForm.Mac, AndoridSyncGuide.ExportOption.All),
                "pnl_Step_1", "pnl_Step_2", "nd_btn_Cancel", "Android_HT123");

            Assert.Equal(DialogResult.Cancel, result);
            Assert.True(Directory.Exists(exportFolder));
        }
    }
}
