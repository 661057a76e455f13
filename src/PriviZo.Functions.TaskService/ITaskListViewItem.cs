/*
 * Display state for one task row: progress bar settings, size, type, memo text and status.
 */
using System;

namespace PriviZo.Functions.TaskService
{
    public interface ITaskListViewItem
    {
        bool ShowProgress { get; set; }

        int MaxProgress { get; set; }

        int ProgressValue { get; set; }

        long Size { get; set; }

        string Type { get; set; }

        string Memo { get; set; }

        TaskStatus Status { get; set; }
    }
}
