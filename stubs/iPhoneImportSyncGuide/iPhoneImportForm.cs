// Stand-in for iPhoneImportSyncGuide.dll, the wizard that imports exported data onto the iPhone;
// the wizard is not in the tree. It puts the export folder's items (Contact/, *.dat) onto the
// target iPhone, whose serial the DataTransport form saved in Temp/DesSerial/Serial.dat, into its
// Data/ folder, and says what it moved. See stubs/README.md.
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.Serialization.Formatters.Binary;
using System.Windows.Forms;
using PriviZo.Mobile.iPhone;
using PriviZo.Windows.Forms;

namespace iPhoneImportSyncGuide
{
    public class iPhoneImportForm : Form
    {
        private readonly CheckBox chkBackup = new CheckBox();

        private iPhoneImportForm(IEnumerable<string> moved, ResourceInterface resource)
        {
            this.Text = resource.Language.GetString("DataTransport.Text");
            this.ClientSize = new Size(360, 220);
            this.StartPosition = FormStartPosition.CenterScreen;
            Label lblMoved = new Label { Dock = DockStyle.Fill, Padding = new Padding(10) };
            lblMoved.Text = resource.Language.GetString("DataTransport.Import.Moved") + "\n" + string.Join("\n", moved);
            chkBackup.Dock = DockStyle.Bottom;
            chkBackup.Text = resource.Language.GetString("DataTransport.Import.Backup");
            Button btnOK = new Button { Dock = DockStyle.Bottom, Text = "OK", DialogResult = DialogResult.OK };
            this.Controls.Add(lblMoved);
            this.Controls.Add(chkBackup);
            this.Controls.Add(btnOK);
            this.AcceptButton = btnOK;
        }

        public static DialogResult ShowDialog(string folder, string langFile, iPhoneInterface mobile, ResourceInterface resource, out bool backup)
        {
            backup = false;
            SelectTarget();
            List<string> moved = new List<string>();
            foreach (string item in Directory.GetFileSystemEntries(folder))
            {
                List<string> files = new List<string>();
                if (mobile.CopyToPhone(item, "/Data", ref files))
                {
                    moved.Add(Path.GetFileName(item));
                }
            }
            using (iPhoneImportForm form = new iPhoneImportForm(moved, resource))
            {
                DialogResult result = form.ShowDialog();
                backup = form.chkBackup.Checked;
                return result;
            }
        }

        /// <summary>
        /// Makes the iPhone that the DataTransport form saved as target the current device.
        /// </summary>
        private static void SelectTarget()
        {
            string file = Path.Combine(PriviZo.SDK.Utility.Folder.TempFolder, "DesSerial", "Serial.dat");
            if (!File.Exists(file)) return;
            DataTable table;
            using (Stream stream = File.OpenRead(file))
            {
                table = (DataTable)new BinaryFormatter().Deserialize(stream);
            }
            string serial = (string)table.Rows[0]["Serial"];
            iDevice target = DeviceManager.Instance.Devices.FirstOrDefault(d => d.SerialNumber == serial);
            if (target != null)
            {
                DeviceManager.Instance.CurrentDevice = target;
            }
        }
    }
}
