using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using SymbianDevice;
using Xunit;

namespace Backend.Tests
{
    [Collection("Devices")]
    public class SymbianImportFormTests
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "SymbianImportFormTests");

        public SymbianImportFormTests()
        {
            Devices.UnplugAll();
            if (Directory.Exists(folder)) Directory.Delete(folder, true);
            Directory.CreateDirectory(folder);
        }

        [Fact]
        public void ImportPutsWhatOneS60PhoneExportedOntoAnotherPluggedInWhileItWaits()
        {
            // The relative paths of the four items PlugS60 writes under Data.
            string[] items = { Path.Combine("Contact", "Ann.vcf"), "SMS.dat", "CallHistory.dat", "Calendar.dat" };
            string from = Devices.PlugS60("S60_N95");
            string[] exported = items.Select(item => File.ReadAllText(Path.Combine(from, "Data", item))).ToArray();
            string exportFolder = folder;
            // Export first, through the same steps as the export tests, so the import has a real
            // export folder to read.
            Wizards.Drive<SymbianExportForm>(f => Wizards.ClickOn(f, "pnlChooseFuncItem", "btnNext"), f => Wizards.ClickOn(f, "pnlExportProgress", "btnNext"));
            Assert.Equal(DialogResult.OK, SymbianExportForm.ShowDialog(ref exportFolder, Wizards.LangFile));
            // The source phone is removed so only the target is present for the import.
            Devices.Unplug("S60_N95");

            string to = null;
            // The first step plugs in the target while the wizard waits and returns true once,
            // since Plug returns the folder path. Then Next is clicked when the waiting page
            // allows it, and Close on the finish page.
            Wizards.Drive<SymbianImportForm>(
                f => (to = Devices.Plug("S60_E71")) != null,
                f => Wizards.ClickOn(f, "pnlWaitingConnect", "btnNext"),
                f => Wizards.ClickOn(f, "pnlImportFinish", "btnClose"));
            using (SymbianImportForm form = new SymbianImportForm(exportFolder, Wizards.LangFile))
            {
                Assert.Equal(DialogResult.OK, form.ShowDialog());
            }

            // On the target, the contact is written as 1.vcf; every other item keeps its name, and
            // all contents must match the export.
            items[0] = Path.Combine("Contact", "1.vcf");
            Assert.Equal(exported, items.Select(item => File.ReadAllText(Path.Combine(to, "Data", item))).ToArray());
        }

        [Fact]
        public void FinishPageSaysWhichItemThePhonesAgentDidNotTakeAndTheOthersAreImported()
        {
            // The export folder is made by hand with just calls and a calendar.
            File.WriteAllText(Path.Combine(folder, "CallHistory.dat"), "2010-01-02 09:00|+100|missed|0\n");
            File.WriteAllText(Path.Combine(folder, "Calendar.dat"), "2010-01-03|dentist\n");
            string to = Devices.Plug("S60_E61", "AgentCommands=3");    // an older agent: it adds calls only
            Func<SymbianImportForm> import = Wizards.Drive<SymbianImportForm>(
                f => Wizards.ClickOn(f, "pnlWaitingConnect", "btnNext"), f => Wizards.ClickOn(f, "pnlImportFinish", "btnClose"));
            using (SymbianImportForm form = new SymbianImportForm(folder, Wizards.LangFile))
            {
                Assert.Equal(DialogResult.OK, form.ShowDialog());
            }

            // import() returns the form the timer drove, so its finish label can be read after
            // ShowDialog.
            Assert.Equal("These could not be imported: Calendar", Wizards.Field<Label>(import(), "lblImportFinish").Text);
            Assert.Equal("2010-01-02 09:00|+100|missed|0\n", File.ReadAllText(Path.Combine(to, "Data", "CallHistory.dat")));
            Assert.False(File.Exists(Path.Combine(to, "Data", "Calendar.dat")));
        }

        [Fact]
        public void WithNoPhoneNextStaysDisabledAndCancelCloses()
        {
            // Records whether Next was enabled on any tick, not just the last.
            bool nextEnabled = false;
            int ticks = 0;
            Wizards.Drive<SymbianImportForm>(f =>
            {
                nextEnabled |= Wizards.Field<Control>(f, "btnNext").Enabled;
                // The step returns false for the first 10 ticks, about a second, and then clicks
                // Cancel on the waiting page.
                return ++ticks > 10 && Wizards.ClickOn(f, "pnlWaitingConnect", "btnCancel");
            });
            using (SymbianImportForm form = new SymbianImportForm(folder, Wizards.LangFile))
            {
                Assert.Equal(DialogResult.Cancel, form.ShowDialog());
            }
            Assert.False(nextEnabled);
        }
    }
}
