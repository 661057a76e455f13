/*
 * Creates the display item for a given task.
 */
namespace PriviZo.Functions.TaskService
{
    public interface ITaskListView
    {
        ITaskListViewItem NewItem(ITask task);
    }
}
