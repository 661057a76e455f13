/*
 * Download states; Unknow is -1, below the zero-based Waitting.
 */
namespace S40ExportSyncGuide
{
    public enum DownloadStates
    {
        Unknow = -1,
        Waitting = 0,
        Downloading = 1,
        Failed = 2,
        Successful = 3,
        Cancelled = 4,
    }
}
