/*
 * Download states, numbered from Prepare at zero to Cancel at five.
 */
namespace S40ExportSyncGuide
{
    public enum DownLoadState
    {
        Prepare = 0,
        DownLoading = 1,
        Timeout = 2,
        Error = 3,
        Finished = 4,
        Cancel = 5,
    }
}
