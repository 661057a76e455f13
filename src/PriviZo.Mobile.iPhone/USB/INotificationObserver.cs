/*
 * Contract for receiving named notifications with an untyped data payload.
 */
namespace PriviZo.Mobile.iPhone.USB
{
    public interface INotificationObserver
    {
        string ObserverName { get; }
        void NotificationCallBack(string notification,object data);
    }
}
