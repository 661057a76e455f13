/*
 * Download states; every value except Unknown is a distinct power of two.
 */
namespace PriviZo.Functions.TaskService
{
    public enum DownloadStatus
    {
        Unknown = 0,
        Waitinging = 1,
        Connecting = 2,
        Downloading = 4,
        Paused = 8,
        Completed = 16,
        Error = 32,
    }
}
