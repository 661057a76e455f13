using System.IO;
using System.Windows.Forms;
using Xunit;

namespace Backend.Tests
{
    [Collection("Devices")]
    public class ExportWizardTests
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "ExportWizardTests");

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
            DialogResult result = Wizards.ConnectThenCancel<S40ExportSyncGuide.S40ExportForm>(
                () => S40ExportSyncGuide.S40ExportForm.ShowDialog(ref exportFolder, Wizards.LangFile, S40ExportSyncGuide.PlatForm.Mac,
                    S40ExportSyncGuide.ExportOption.Contact | S40ExportSyncGuide.ExportOption.Message | S40ExportSyncGuide.ExportOption.CallHistory),
                "pnl_step_ConnectState", "pnl_Step_SelectItem", "nd_btn_Cancel", "S40_3510");

            Assert.Equal(DialogResult.Cancel, result);
            Assert.True(Directory.Exists(exportFolder));
            Assert.Equal(folder, Path.GetDirectoryName(exportFolder));
        }

        [Fact]
        public void SymbianWizardWaitsForAnS60PhoneNotAnS40AndCancels()
        {
            Devices.Plug("S40_3510");
            string exportFolder = folder;
            DialogResult result = Wizards.ConnectThenCancel<SymbianDevice.SymbianExportForm>(
                () => SymbianDevice.SymbianExportForm.ShowDialog(ref exportFolder, Wizards.LangFile, SymbianDevice.PlatForm.Mac),
                "pnlDisconnet", "pnlChooseFuncItem", "nd_btn_Cancel", "S60_N95");

            Assert.Equal(DialogResult.Cancel, result);
            Assert.True(Directory.Exists(exportFolder));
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
