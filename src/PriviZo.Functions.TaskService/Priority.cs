/*
 * Task priority levels; High is zero and therefore the default.
 */
namespace PriviZo.Functions.TaskService
{
    public enum Priority
    {
        High,
        Normal,
        Low,
    }
}
