namespace PriviZo.Functions.dorleNor
{
    /// <summary>
    /// 视频
    /// </summary>
    public class CVideoInfo
    {
    }

    /// <summary>
    /// 专辑
    /// </summary>
    public class CVideoSpecial
    {
    }

    public class UpdateSetting
    {
    }
}
