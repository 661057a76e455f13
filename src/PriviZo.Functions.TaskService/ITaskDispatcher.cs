/*
 * Contract for a named dispatcher holding a task array, with adding, single and batch removal,
 * suspend and resume, and BeginEdit/EndEdit bracketing.
 */
using System.Collections.Generic;

namespace PriviZo.Functions.TaskService
{
    public interface ITaskDispatcher
    {
        int MaxParallel { get; }
        string Name { get; }
        ITask[] Tasks { get; }
        ITask Put(ITask task);
        void Remove(ITask task);
        void BatchRemove(IList<ITask> dellist);
        void Suspend();
        void Resume();
        void BeginEdit();
        void EndEdit();
        void CheckNewTask();
    }
}
