/*
 * Tracks a task's download state; zero, the enum's default value, means UnDownload.
 */
namespace PriviZo.Functions.CallShow

{
    public enum UpdateTaskState
    {
        DownloadFail = 1,
        Downloading = 2,
        UnDownload = 0
    }
}
