/*
 * Enums giving integer codes for phone task states and resource types.
 */
namespace TakeOverTask
{
    public enum PHONE_TASK_STATE
    {
        NONE = 0,//无状态或初始状态
        DOING = 1,//正在进行
        PAUSE = 2,//暂停
        FINISH = 3,//执行完成
        FAILED = 4//执行失败
    }

    public enum RES_TYPE
    {
        UNKNOW = -1,
        VIDEO=0,
        /// <summary>
        /// Evaluates to 1, one past VIDEO.
        /// </summary>
        SOFTWARE = RES_TYPE.VIDEO + 1
  }
}
