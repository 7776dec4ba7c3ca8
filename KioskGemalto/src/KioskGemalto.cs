/*
 * Models and event arguments for the scanner integration. AsyncDataRecord collects one document's
 * data across callbacks, ColumnMap holds the mapped identity fields and images sent to listeners,
 * and the EventArgs classes wrap what IntegrationGemalto raises.
 */
using Newtonsoft.Json;
using System;
using System.Drawing.Imaging;

namespace KioskGemalto
{
    #region Models

    public class AsyncDataRecord
    {
        public ColumnMap DataToSend { get; set; }
        public PushEvents PushEventDataEnum { get; set; }
        public bool? ScannerRearHasIdFront { get; set; }
        /// <summary>
        /// Starts with an empty ColumnMap so DataCallback can assign fields directly. The kind
        /// starts at UNSUPPORTED_DOC_TYPE so the first identity source can claim it, and the side
        /// flag starts null, which means no image swap.
        /// </summary>
        public AsyncDataRecord() {
            DataToSend = new ColumnMap();
            PushEventDataEnum = PushEvents.UNSUPPORTED_DOC_TYPE;
            ScannerRearHasIdFront = null;
        }
    }

    public class ColumnMap
    {
        /// <summary>
        /// Non-nullable, so a date that is never set stays DateTime.MinValue; the same holds for
        /// ExpiryDate.
        /// </summary>
        public DateTime DOB { get; set; }
        public string FirstName { get; set; }
        public string FirstNameLastName { get; set; }
        public string GovernmentID { get; set; }
        public string HomeAddress { get; set; }
        public string HomeCity { get; set; }
        public string HomeState { get; set; }
        public string HomeZip { get; set; }
        public string LastName { get; set; }
        /// <summary>
        /// Image fields hold JSON-serialised JPEG bytes from GetEncodedImageFromBitmap, or null.
        /// </summary>
        public string ImageData { get; set; }
        public string ImageDataRear { get; set; }
        public string CroppedImageData { get; set; }
        public DateTime ExpiryDate { get; set; }
    }

    public class UserID
    {
        public string UserId { get; set; }
    }

    #endregion

    #region Events

    public class DeviceMessageEventArgs : EventArgs {
        public string Message { get; set; }
        public bool IsError { get; set; }
        public Exception OriginalException { get; set; }
        public DateTime TimeStamp { get; set; }

        public DeviceMessageEventArgs(string message, Exception ex) {
            OriginalException = ex;
            Message = message;
            TimeStamp = DateTime.Now;
            // IsError is true only when an exception is supplied; every OnDeviceMessage call in
            // IntegrationGemalto passes one.
            if (ex != null) {
                IsError = true;
            }
        }
    }

    public class PushSendEventArgs : EventArgs {
        public InboundPushEvent PushToSend { get; set; }

        public PushSendEventArgs(InboundPushEvent pushEvent) {
            PushToSend = pushEvent;
        }
    }

    public class DataSendEventArgs : EventArgs {
        public ColumnMap Data { get; set; }

        public DataSendEventArgs(ColumnMap columnMap) {
            Data = columnMap;
        }
    }
    #endregion
}
