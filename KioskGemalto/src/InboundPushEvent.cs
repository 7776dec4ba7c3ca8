/*
 * Scan result raised through PushSend; PushEventDataEnum holds a PushEvents value cast to int.
 */
namespace KioskGemalto
{
    public class InboundPushEvent
    {
        public bool Success { get; set; }
        public ColumnMap PushEventData { get; set; }
        public int PushEventDataEnum { get; set; }
    }
}
