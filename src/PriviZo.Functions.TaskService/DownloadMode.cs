/*
 * Two download transport modes; Http is zero and so the default.
 */
namespace PriviZo.Functions.TaskService
{
    public enum DownLoadMode
    {
        Http,
        P2P
    }
}
