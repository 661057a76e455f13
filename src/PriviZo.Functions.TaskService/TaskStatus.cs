/*
 * Task states numbered from zero, so an unset status reads as Wait.
 */
namespace PriviZo.Functions.TaskService
{
    public enum TaskStatus
    {
        Wait,
        Running,
        Paused,
        Stopped,
        Completed,
        Failed,
        Del
    }
}
