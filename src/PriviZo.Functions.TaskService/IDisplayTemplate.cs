/*
 * Produces an ITaskListViewItem from the supplied ITaskListView.
 */
namespace PriviZo.Functions.TaskService
{
    public interface IDisplayTemplate
    {
        ITaskListViewItem CreateDisplayItem(ITaskListView listView);
    }
}
