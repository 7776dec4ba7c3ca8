// Stand-in for the full-page document reader SDK (MMM.Readers.FullPage), which can't be had: the
// Reader that KioskGemalto drives, written from its calls. It is a plain device: it reports no
// scanner and no document until a test or a try connects one (ConnectScanner) and places a
// document on its window (PlaceDocument / RemoveDocument). A placed document is read for real
// (MRZ codeline, AAMVA PDF417 barcode, images) and, in callback mode, the reader raises what a
// reader raises: document detected, the data items, plugins complete, and removed on removal.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Text;
using System.Threading;

namespace MMM.Readers.FullPage
{
    /// <summary>
    /// Keeps all reader state in static fields under one lock. A scanner must be connected,
    /// selected and initialised before the state leaves RS_NULL, and until then several calls
    /// return EC_FAIL. Read parses a placed document into a table keyed by DataType. A caller
    /// without callbacks waits with WaitForDocumentOnWindow, then calls ReadDocument and GetData.
    /// Images go into that table only when bit 0x20 of puDataToSend.send is set, and AAMVA data
    /// only when the PDF417 plugin is enabled.
    /// </summary>
    public enum ReaderState
    {
        RS_NULL,
        RS_FORWARD_PATH_OPEN,
        RS_ERROR,
        RS_WINDOW_BLOCKED
    }

    public enum EventCode
    {
        EVENT_DOC_DETECTED,
        EVENT_PLUGINS_COMPLETE,
        EVENT_DOC_REMOVED
    }

    public enum DataType
    {
        DT_CODELINE,
        DT_PHOTO,
        DT_PHOTO_CROPPED,
        DT_PHOTO_REAR,
        DT_AAMVA,
        DT_AAMVA_HEADERS
    }

    public delegate void DataDelegate(DataType dataType, object data);
    public delegate void EventDelegate(EventCode eventCode);
    public delegate void ErrorDelegate(ErrorCode errorCode, string message);

    public struct PluginData
    {
        public string puFeatureName;
        public string puFieldName;
        public byte[] puData;
    }

    public struct DataToSend
    {
        public int send;
        public int special;
        public int sendRear;
    }

    public struct ReaderSettings
    {
        public DataToSend puDataToSend;
    }

    /// <summary>What a test or a try places on the reader's window.</summary>
    public class DocumentOnWindow
    {
        /// <summary>Machine-readable zone, lines separated by line breaks.</summary>
        public string Codeline { get; set; }
        public bool MrzOnRearSide { get; set; }
        /// <summary>Text of the PDF417 barcode (an AAMVA licence barcode).</summary>
        public string Pdf417 { get; set; }
        public Bitmap Photo { get; set; }
        public Bitmap PhotoRear { get; set; }
    }

    public static class Reader
    {
        /// <summary>Image data is sent when this bit is set in puDataToSend.send.</summary>
        private const int SendImages = 0x20;

        private static readonly object sync = new object();
        private static readonly List<string> connected = new List<string>();
        private static readonly Dictionary<string, bool> plugins = new Dictionary<string, bool>();
        private static readonly ManualResetEvent documentPresent = new ManualResetEvent(false);
        private static string selected;
        private static ReaderState state = ReaderState.RS_NULL;
        private static ReaderSettings settings;
        private static DataDelegate dataCallback;
        private static EventDelegate eventCallback;
        private static DocumentOnWindow document;
        private static Dictionary<DataType, object> readData = new Dictionary<DataType, object>();
        private static bool logging;
        private static string logFile;

        /// <summary>Plugs in a scanner with the given audit number (test hook).</summary>
        public static void ConnectScanner(string auditNumber)
        {
            lock (sync)
                if (!connected.Contains(auditNumber))
                    connected.Add(auditNumber);
        }

        public static ErrorCode EnableLogging(bool enable, int level, int mask, string fileName)
        {
            logging = enable;
            logFile = fileName;
            return ErrorCode.EC_OK;
        }

        public static ErrorCode GetConnectedScanners(ref string[] scanners)
        {
            lock (sync)
                scanners = connected.ToArray();
            return ErrorCode.EC_OK;
        }

        public static ErrorCode SelectScanner(string auditNumber)
        {
            lock (sync)
            {
                if (!connected.Contains(auditNumber))
                    return ErrorCode.EC_FAIL;
                selected = auditNumber;
                return ErrorCode.EC_OK;
            }
        }

        /// <summary>Opens the selected scanner; with callbacks, documents are read as they arrive.</summary>
        public static ErrorCode Initialise(DataDelegate onData, EventDelegate onEvent, ErrorDelegate onError, Delegate onCertificate, bool processMessages, bool initialiseOnly)
        {
            lock (sync)
            {
                if (selected == null)
                    return ErrorCode.EC_FAIL;
                dataCallback = onData;
                eventCallback = onEvent;
                state = ReaderState.RS_FORWARD_PATH_OPEN;
                Write("Initialised " + selected);
                return ErrorCode.EC_OK;
            }
        }

        public static ReaderState GetState()
        {
            return state;
        }

        public static ErrorCode SetState(ReaderState newState, bool wait)
        {
            lock (sync)
            {
                if (state == ReaderState.RS_NULL)
                    return ErrorCode.EC_FAIL;
                state = newState;
                return ErrorCode.EC_OK;
            }
        }

        public static ErrorCode GetSettings(out ReaderSettings readerSettings)
        {
            readerSettings = settings;
            return state == ReaderState.RS_NULL ? ErrorCode.EC_FAIL : ErrorCode.EC_OK;
        }

        public static ErrorCode UpdateSettings(ReaderSettings readerSettings)
        {
            if (state == ReaderState.RS_NULL)
                return ErrorCode.EC_FAIL;
            settings = readerSettings;
            return ErrorCode.EC_OK;
        }

        public static ErrorCode EnablePlugin(string pluginName, bool enable)
        {
            lock (sync)
                plugins[pluginName] = enable;
            return ErrorCode.EC_OK;
        }

        public static ErrorCode ClearData()
        {
            lock (sync)
                readData = new Dictionary<DataType, object>();
            return ErrorCode.EC_OK;
        }

        public static ErrorCode Shutdown()
        {
            lock (sync)
            {
                if (state == ReaderState.RS_NULL)
                    return ErrorCode.EC_FAIL;
                state = ReaderState.RS_NULL;
                dataCallback = null;
                eventCallback = null;
                readData = new Dictionary<DataType, object>();
                Write("Shut down");
                return ErrorCode.EC_OK;
            }
        }

        public static ErrorCode WaitForDocumentOnWindow(int timeoutMs)
        {
            if (state == ReaderState.RS_NULL)
                return ErrorCode.EC_FAIL;
            return documentPresent.WaitOne(timeoutMs) ? ErrorCode.EC_OK : ErrorCode.EC_TIMEOUT;
        }

        public static ErrorCode ReadDocument()
        {
            lock (sync)
            {
                if (state == ReaderState.RS_NULL || document == null)
                    return ErrorCode.EC_FAIL;
                readData = Read(document);
                return ErrorCode.EC_OK;
            }
        }

        public static ErrorCode GetData(DataType dataType, ref object data)
        {
            lock (sync)
            {
                if (!readData.TryGetValue(dataType, out object value))
                    return ErrorCode.EC_FAIL;
                data = value;
                return ErrorCode.EC_OK;
            }
        }

        public static ErrorCode GetPluginData(string pluginName, int featureIndex, int fieldIndex, out PluginData pluginData)
        {
            pluginData = new PluginData();
            lock (sync)
            {
                if (pluginName == "PDF417" && IsEnabled(pluginName) && readData.ContainsKey(DataType.DT_AAMVA))
                {
                    pluginData = new PluginData { puFeatureName = pluginName, puFieldName = "Data", puData = Encoding.UTF8.GetBytes(((AAMVAData)readData[DataType.DT_AAMVA]).Data) };
                    return ErrorCode.EC_OK;
                }
            }
            return ErrorCode.EC_FAIL;
        }

        /// <summary>
        /// Puts a document on the window (test hook). In callback mode the reader reads it at once
        /// and raises document detected, each data item, then plugins complete.
        /// </summary>
        public static void PlaceDocument(DocumentOnWindow placed)
        {
            DataDelegate onData;
            EventDelegate onEvent;
            Dictionary<DataType, object> items;
            lock (sync)
            {
                document = placed;
                documentPresent.Set();
                onData = dataCallback;
                onEvent = eventCallback;
                if (state == ReaderState.RS_NULL || (onData == null && onEvent == null))
                    return;
                readData = items = Read(placed);
            }
            onEvent?.Invoke(EventCode.EVENT_DOC_DETECTED);
            foreach (var item in items)
                onData?.Invoke(item.Key, item.Value);
            onEvent?.Invoke(EventCode.EVENT_PLUGINS_COMPLETE);
        }

        /// <summary>Takes the document off the window (test hook).</summary>
        public static void RemoveDocument()
        {
            EventDelegate onEvent;
            lock (sync)
            {
                if (document == null)
                    return;
                document = null;
                documentPresent.Reset();
                onEvent = state == ReaderState.RS_NULL ? null : eventCallback;
            }
            onEvent?.Invoke(EventCode.EVENT_DOC_REMOVED);
        }

        private static bool IsEnabled(string pluginName)
        {
            return plugins.TryGetValue(pluginName, out bool enabled) && enabled;
        }

        /// <summary>Reads what the document holds, in the order a reader sends it.</summary>
        private static Dictionary<DataType, object> Read(DocumentOnWindow doc)
        {
            var items = new Dictionary<DataType, object>();
            CodelineData codeline = CodelineData.Parse(doc.Codeline, doc.MrzOnRearSide);
            if (codeline != null)
                items[DataType.DT_CODELINE] = codeline;
            if ((settings.puDataToSend.send & SendImages) != 0)
            {
                if (doc.Photo != null)
                    items[DataType.DT_PHOTO] = doc.Photo;
                if (doc.PhotoRear != null)
                    items[DataType.DT_PHOTO_REAR] = doc.PhotoRear;
            }
            AAMVAData aamva = IsEnabled("PDF417") ? AAMVAData.Parse(doc.Pdf417) : null;
            if (aamva != null)
                items[DataType.DT_AAMVA] = aamva;
            Write(string.Format("Read document: {0} item(s)", items.Count));
            return items;
        }

        private static void Write(string message)
        {
            if (logging)
                Trace.WriteLine(string.Format("[Reader {0}] {1}", logFile, message));
        }
    }
}
