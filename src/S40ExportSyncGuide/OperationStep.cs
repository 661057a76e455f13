/*
 * Operation steps, implicitly numbered zero (ConnectState) to five (Finished).
 */
namespace S40ExportSyncGuide
{
    public enum OperationStep
    {
        ConnectState,
        MissingComponent,
        InstallComponent,
        SelectItems,
        Export,
        Finished
    }
}
