/*
 * Enumerations for the scanner integration: device status values, scanner models chosen by
 * audit-number prefix, and document kinds for push events, which are sent as integers.
 */
namespace KioskGemalto
{
    public enum DeviceStatus
    {
        STARTING = 0,
        RUNNING = 1,
        FAULTED = 2,
        STOPPING = 3,
        STOPPED = 4
    }

    public enum GemaltoType
    {
        AT10K,
        AT10Ki,
        CR5400,
        UnsupportedScanner
    }

    public enum HardwareDevice
    {
        AT10Ki,
        AT10K
    }

    public enum PushEvents
    {
        UNSUPPORTED_DOC_TYPE = 0,
        ERROR = 1,
        PASSPORT = 2,
        DRIVERS_LICENSE = 3,
        BARCODE = 4,
        QRCODE = 5,
        TEMP = 6
    }
}
