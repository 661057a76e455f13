/*
 * Content categories a task reports through ITask.Catagory; values run from zero, and All is -1.
 */
namespace PriviZo.Functions.TaskService
{
    public enum Catagory
    {
        None,
        Software,
        MediaFile,
        Ringtone,
        Wallpaper,
        Theme,
        EBook,
        Other,
        Magazine,
        Video,
        WebVideo,
        Ipod,
        CollegeSource,
        Assistant,
        All = -1
    }
}
