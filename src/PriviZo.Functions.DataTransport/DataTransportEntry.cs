/*
 * Describes the data transport feature to a host forms framework by overriding members of
 * ndFunInterface: the form type to open, its icon, two text keys, the files it depends on, and
 * three fixed flags. The constructor only stores the phone and resource interfaces in inherited
 * fields.
 */
using System;
using System.Windows.Forms;
using System.Drawing;


namespace PriviZo.Functions.DataTransport
{
    internal class DataTransportEntry : PriviZo.Windows.Forms.ndFunInterface
    {
        public DataTransportEntry(PriviZo.Mobile.iPhone.iPhoneInterface iphone, PriviZo.Windows.Forms.ResourceInterface iResource)
        {
            this.ndMobile = iphone;
            this.ndResource = iResource;
        }

        protected override Type TargetForm
        {
            // Returned as a Type rather than an instance, so no AutoConnectForm is created here.
            get { return typeof(AutoConnectForm); }
        }

        public override Image FunctionIcon
        {
            get { return Properties.Resources.icon_Restore; }
        }
        
        public override string FunctionInfo
        {
            // These are key strings in dotted form, not the displayed wording.
            get { return "DataTransport.Info"; }
        }
        public override string FunctionText
        {
            get { return "DataTransport.Text"; }
        }


        public override string[] DependDlls
        {
            get
            {
                // Paths are relative and all sit under Dlls; one entry is an executable.
                return new string[] {@"Dlls\DataTransport.dll", @"Dlls\DriverDetchor.dll", @"Dlls\ndPDI.dll", @"Dlls\iPhoneImportSyncGuide.dll", @"Dlls\iPhoneExportSyncGuide.dll", @"Dlls\AndoridSyncGuide.dll", @"Dlls\ExportAgent.exe", @"Dlls\WMDevice.dll", @"Dlls\MobileSyncGuide.dll", @"Dlls\SymbianDevice.dll" }; 
            }
        }
        public override bool Model
        {
            get
            {
                return false;
            }
        }
        public override bool SingleInstance
        {
            get
            {
                return true;
            }
        }

        public override bool CheckiPhoneConnected
        {
            get
            {
                return true;
            }
        }
    }
}
