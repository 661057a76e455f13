/*
 * Four empty EventArgs subclasses, so handlers receive only the sender and no extra data.
 */
using System;

namespace PriviZo.Functions.TaskService
{
    public class TaskProgressChangedEventArgs : EventArgs
    {
    }

    public class TaskPriorityChangedEventArgs : EventArgs
    {
    }

    public class TaskStateChangedEventArgs : EventArgs
    {
    }

    public class CommandEventArgs : EventArgs
    {
    }
}
