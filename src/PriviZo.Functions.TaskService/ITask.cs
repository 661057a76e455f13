/*
 * Contract for a unit of work held by a dispatcher, exposing status, priority, progress, size and
 * category, with events raised when these or its command list change. Callers drive it through
 * Run, Pause, Stop and Wait, and through named commands passed to DoCommand with any arguments.
 * CanPause, CanStop and CanReportProgress report which of these controls a task supports, and
 * ErrorMessage and Tag are its only settable members.
 */
using System;

namespace PriviZo.Functions.TaskService
{
    public interface ITask
    {
        event EventHandler<TaskProgressChangedEventArgs> ProgressChanged;

        event EventHandler<TaskPriorityChangedEventArgs> PriorityChanged;

        event EventHandler<TaskStateChangedEventArgs> StatusChanged;

        event EventHandler CommandsChanged;

        event EventHandler<CommandEventArgs> CommandDoing;

        ITaskDispatcher Dispatcher { get; }

        Priority Priority { get; }

        bool CanPause { get; }

        bool CanStop { get; }

        TaskStatus Status { get; }

        bool CanReportProgress { get; }

        double Progress { get; }

        string Name { get; }

        string Description { get; }

        string Type { get; }

        Catagory Catagory { get; }

        long Size { get; }

        object Tag { get; set; }

        string[] Commands { get; }

        string ErrorMessage { get; set; }

        void Wait();

        void Run();

        void Stop();

        void Pause();

        bool DoCommand(string command, params object[] args);

        void DoDel();
    }
}
