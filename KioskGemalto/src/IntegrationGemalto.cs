/*
 * Wraps the static MMM full-page Reader API for a kiosk. It picks a connected scanner by
 * audit-number prefix and starts it in one of two modes: polling, through Initialise and
 * RequestVisitorData, or callbacks, through InitialiseWithCallbacks. In callback mode,
 * EventCallback and DataCallback share asyncData. A document-detected event opens a fresh record,
 * data callbacks fill it with MRZ, AAMVA and image fields, and plugins-complete publishes it
 * through PushSend and then DataSend before clearing it. Polling mode reads synchronously and
 * raises the same two events. Constructor settings decide which data kinds are accepted, and
 * SetSettings writes matching flags to the device.
 */
using MMM.Readers.FullPage;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace KioskGemalto
{
    public class IntegrationGemalto
    {
        // private variables
        #region private

        private int timeout = 3;

        /// <summary>
        /// Record being assembled for the document on the window in callback mode. It is null after
        /// removal or publication until the next detection, and DataCallback drops data while it is
        /// null.
        /// </summary>
        private AsyncDataRecord asyncData;
        /// <summary>
        /// Read only by InitialiseWithCallbacks; Initialise ignores it and tries AT10K, then
        /// AT10Ki.
        /// </summary>
        private GemaltoType deviceType;
        /// <summary>
        /// From ReceiveDriversLicenseData. It gates AAMVA handling in both read paths and turns the
        /// PDF417 plugin on or off in SetSettings.
        /// </summary>
        private bool aamvaData;
        /// <summary>
        /// From EnableLogging; when set, both initialise methods turn on reader logging to a file
        /// whose name includes today's date.
        /// </summary>
        private bool logging;
        /// <summary>
        /// Set in the constructor: codelines (MRZ) are always read.
        /// </summary>
        private bool mrzData;
        /// <summary>
        /// Passed to EnablePlugin for the 1DBarcodes plugin in SetSettings.
        /// </summary>
        private bool oneD_Barcode;
        /// <summary>
        /// From SendImages. It gates every image conversion and decides whether SetSettings sets or
        /// clears the image bits.
        /// </summary>
        private bool photoData;
        private bool qrCode;

        // MELDAVIA Variables
        private int _organizationSys;
        private int _hardwareDeviceSys;
        private int _hardwareIntegrationSys;
        private string _hardwareIntegrationName;
        private Guid _hardwareIntegrationID;
        private bool _networkable;

        #endregion private

        #region MELDAVIAMethods

        // add parameters for MELDAVIA variables
        public IntegrationGemalto(GemaltoSettings settings, int orgSys_in, int hardwareDeviceSys_in, int hardwareIntegrationSys_in, string hardwareIntegrationName_in, Guid hardwareIntegrationID_in, GemaltoType deviceType, bool networkable) {
            _organizationSys = orgSys_in;
            _hardwareDeviceSys = hardwareDeviceSys_in;
            _hardwareIntegrationSys = hardwareIntegrationSys_in;
            _hardwareIntegrationName = hardwareIntegrationName_in;
            _hardwareIntegrationID = hardwareIntegrationID_in;
            _networkable = networkable;

            this.deviceType = deviceType;
            logging = settings.EnableLogging;
            aamvaData = settings.ReceiveDriversLicenseData;
            photoData = settings.SendImages;
            mrzData = true;
        }

        #endregion MELDAVIAMethods

        // the required methods that need to be excecuted
        #region Methods

        public bool Initialise() {
            // Tries an AT10K first and falls back to an AT10Ki, so the configured deviceType,
            // including CR5400, has no effect on this path.
            try {
                if (!SetCurrentScanner(GemaltoType.AT10K) && !SetCurrentScanner(GemaltoType.AT10Ki)) {
                    return false;
                }

                if (logging) {
                    // The name embeds DateTime.Today in the culture's default format, so each day
                    // gets its own log file.
                    Reader.EnableLogging(true, 2, 0, "AT10KEvents" + DateTime.Today.ToString() + ".log");
                }

                // No callbacks are registered here, so RequestVisitorData must pull the data.
                if (Reader.Initialise(null, null, null, null, true, false) == MMM.Readers.ErrorCode.EC_OK) {
                    ReaderState readerState = Reader.GetState();
                    // Any of these three states, RS_ERROR included, returns true without a state
                    // change.
                    if (readerState == ReaderState.RS_FORWARD_PATH_OPEN ||
                        readerState == ReaderState.RS_ERROR ||
                        readerState == ReaderState.RS_WINDOW_BLOCKED) {
                        //This we will assume is already running.
                        return true;
                    }

                    // Requests the open forward path and reads the state back. The result is true
                    // only if the reader then reports that state, so a refused or pending change
                    // gives false.
                    Reader.SetState(ReaderState.RS_FORWARD_PATH_OPEN, true);
                    if (Reader.GetState() == ReaderState.RS_FORWARD_PATH_OPEN) {
                        return true;
                    }
                }
                return false;
            }
            catch (Exception initEx) {
                OnDeviceMessage("Error in Initialise()", initEx);
                return false;
            }
        }

        /// <summary>
        /// Callback mode: selects the configured model, registers DataCallback and EventCallback,
        /// and creates an empty asyncData only when initialisation returns EC_OK. There is no
        /// try/catch here, so SDK exceptions reach the caller instead of DeviceMessage.
        /// </summary>
        public bool InitialiseWithCallbacks() {
            if (!SetCurrentScanner(deviceType)) {
                return false;
            }

            if (logging) {
                // Same daily file naming as Initialise, with a different prefix.
                Reader.EnableLogging(true, 2, 0, "CR5400Events" + DateTime.Today.ToString() + ".log");
            }

            MMM.Readers.ErrorCode eRetVal = Reader.Initialise(DataCallback, EventCallback, null, null, true, false);

            if (eRetVal == MMM.Readers.ErrorCode.EC_OK) {
                asyncData = new AsyncDataRecord();
            }
            return eRetVal == MMM.Readers.ErrorCode.EC_OK;
        }

        /// <summary>
        /// True for every state except RS_NULL, error states included.
        /// </summary>
        public bool IsGemaltoScannerRunning() {
            ReaderState readerState = Reader.GetState();
            if (readerState != ReaderState.RS_NULL) {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Lists connected scanners by audit number and selects the first one that starts with the
        /// model's two-digit prefix. Returns false if listing fails, the model has no prefix
        /// (UnsupportedScanner), nothing matches, or selection fails.
        /// </summary>
        private bool SetCurrentScanner(GemaltoType deviceModel) {
            string[] pszScanners = null;
            string strFiltered = null;

            MMM.Readers.ErrorCode eRetVal = Reader.GetConnectedScanners(ref pszScanners);

            if (eRetVal != MMM.Readers.ErrorCode.EC_OK) {
                return false;
            }

            if (deviceModel == GemaltoType.AT10K) {
                strFiltered = "70"; // AT10k" Audit Number starts with 70XXXXX
            }
            else if (deviceModel == GemaltoType.AT10Ki) {
                strFiltered = "71"; // AT10ki" Audit Number starts with 71XXXXX
            } else if (deviceModel == GemaltoType.CR5400) {
                strFiltered = "54"; // CR5400 Audit Number starts with 54XXXXX
            }

            if (strFiltered == null) {
                return false;
            }

            string strAuditNumber = null;
            foreach (string strScanner in pszScanners) {
                // IndexOf equal to 0 means a prefix match. For AT10K, "7012345" matches, but
                // "5470123" does not, because its "70" sits at index 2.
                if (strScanner.IndexOf(strFiltered) == 0) {
                    strAuditNumber = strScanner;
                    break;
                }
            }

            if (strAuditNumber == null) {
                return false;
            }

            return Reader.SelectScanner(strAuditNumber) == MMM.Readers.ErrorCode.EC_OK;
        }

        /// <summary>
        /// Runs the callback-mode record lifecycle: detection replaces asyncData with an empty
        /// record, plugins-complete publishes and clears it, and removal clears it. Other event
        /// codes are ignored.
        /// </summary>
        private void EventCallback(MMM.Readers.FullPage.EventCode eventType) {
            if (eventType == MMM.Readers.FullPage.EventCode.EVENT_DOC_DETECTED) {
                if (asyncData != null) {
                    asyncData = null;
                }
                asyncData = new AsyncDataRecord();
            } else if (eventType == MMM.Readers.FullPage.EventCode.EVENT_PLUGINS_COMPLETE) {
                InboundPushEvent outOfBandRecord = new InboundPushEvent { PushEventData = null, Success = true };
                // Relies on a detection event having created asyncData. A record still at
                // UNSUPPORTED_DOC_TYPE is published with null PushEventData, but Success stays
                // true.
                if (asyncData.PushEventDataEnum != PushEvents.UNSUPPORTED_DOC_TYPE) {
                    if (asyncData.ScannerRearHasIdFront != null) {
                        // When ScannerRearHasIdFront is true, the front and rear images are
                        // swapped before publishing; null or false leaves them as captured.
                        if (asyncData.ScannerRearHasIdFront.Value) {
                            string frontImage = asyncData.DataToSend.ImageData;
                            asyncData.DataToSend.ImageData = asyncData.DataToSend.ImageDataRear;
                            asyncData.DataToSend.ImageDataRear = frontImage;
                        }
                    }
                    outOfBandRecord.PushEventData = asyncData.DataToSend;
                    outOfBandRecord.PushEventDataEnum = (int)asyncData.PushEventDataEnum;
                }
                else {
                    outOfBandRecord.PushEventData = null;
                }
                // PushSend fires before DataSend. DataSend receives the record's ColumnMap even
                // for an unsupported document, where that map is still empty.
                OnPushSend(outOfBandRecord);
                OnDataSend(asyncData);
                // Once cleared, any further data callbacks for this document are dropped until the
                // next detection.
                asyncData = null;
            } else if (eventType == MMM.Readers.FullPage.EventCode.EVENT_DOC_REMOVED) {
                if (asyncData != null) {
                    asyncData = null;
                }
            }
        }

        /// <summary>
        /// Copies each delivered data item into asyncData. The codeline and AAMVA cases act only
        /// while the kind is still UNSUPPORTED_DOC_TYPE, so whichever identity source arrives first
        /// sets the kind and the name fields. Image cases overwrite their field on every delivery.
        /// </summary>
        private void DataCallback(DataType aDataType, object data) {
            if (data == null || asyncData == null) {
                return;
            }

            switch (aDataType) {
                case DataType.DT_CODELINE: {
                    MMM.Readers.CodelineData rdlineData = (MMM.Readers.CodelineData)data;

                    // A CheckDigitDataListCount of zero is treated as no usable MRZ.
                    if (mrzData && rdlineData.CheckDigitDataListCount != 0) {
                        if (asyncData.PushEventDataEnum == PushEvents.UNSUPPORTED_DOC_TYPE) {
                            // Case-insensitive compare of the SDK's document type text; any other
                            // document type with a codeline is reported as PASSPORT.
                            if (rdlineData.DocType.ToLower() == "driving licence") {
                                asyncData.PushEventDataEnum = PushEvents.DRIVERS_LICENSE;
                            }
                            else {
                                asyncData.PushEventDataEnum = PushEvents.PASSPORT;
                            }
                            // True when the MRZ is not on the rear side; a true value makes
                            // EventCallback swap the front and rear images.
                            asyncData.ScannerRearHasIdFront = !rdlineData.MrzOnRearSide;
                            UpdateColumnMapCodeline(asyncData.DataToSend, rdlineData);
                        }
                    }
                }
                break;
                case DataType.DT_PHOTO: {
                    if (photoData) {
                        // `as` gives null for a non-Bitmap, and GetEncodedImageFromBitmap then
                        // stores null in the field.
                        Bitmap photoImage = data as Bitmap;
                        asyncData.DataToSend.ImageData = GetEncodedImageFromBitmap(photoImage);
                    }
                }
                break;
                case DataType.DT_PHOTO_CROPPED: {
                    if (photoData) {
                        Bitmap photoCrop = data as Bitmap;
                        asyncData.DataToSend.CroppedImageData = GetEncodedImageFromBitmap(photoCrop);
                    }
                }
                break;
                case DataType.DT_PHOTO_REAR: {
                    if (photoData) {
                        Bitmap backImage = data as Bitmap;
                        asyncData.DataToSend.ImageDataRear = GetEncodedImageFromBitmap(backImage);
                    }
                }
                break;
                case DataType.DT_AAMVA: {
                    if (aamvaData && asyncData.PushEventDataEnum == PushEvents.UNSUPPORTED_DOC_TYPE) {
                        asyncData.PushEventDataEnum = PushEvents.DRIVERS_LICENSE;
                        MMM.Readers.AAMVAData aamvaRead = (MMM.Readers.AAMVAData)data;
                        UpdateColumnMapAAMVA(asyncData.DataToSend, aamvaRead);
                    }
                }
                break;
                case DataType.DT_AAMVA_HEADERS: {
                    if (aamvaData &&
                        asyncData.PushEventDataEnum == PushEvents.UNSUPPORTED_DOC_TYPE) {
                        // "side1" sets the flag true and "side2" sets it false; any other field
                        // name leaves it unchanged. Headers arriving after the AAMVA data are
                        // ignored because the kind is already DRIVERS_LICENSE by then.
                        PluginData pPluginData = (PluginData)data;
                        
                        // determine whether this is the front or back of a driver's license
                        if (pPluginData.puFieldName == "side1") {
                            asyncData.ScannerRearHasIdFront = true;
                        }
                        else if (pPluginData.puFieldName == "side2") {
                            asyncData.ScannerRearHasIdFront = false;
                        }
                    }
                }
                break;
            }
        }

        /// <summary>
        /// Clears buffered reader data before shutting down; returns true only when Shutdown
        /// returns EC_OK. asyncData is left as it is.
        /// </summary>
        public bool Shutdown() {
            try {
                Reader.ClearData();
                if (Reader.Shutdown() == MMM.Readers.ErrorCode.EC_OK) {
                    return true;
                }
                return false;
            }
            catch (Exception ex) {
                OnDeviceMessage("Error in Shutdown()", ex);
                return false;
            }
        }

        //Trigger a scan and look for a codeline.
        public bool RequestVisitorData() {
            // Polling mode: opens the path if needed, waits for a document, reads it, then raises
            // exactly one PushSend and one DataSend. Returns true for a recognised MRZ or PDF417
            // read. Returns false for an unrecognised document, which still raises both events,
            // and for a timeout or exception, which raise neither.
            InboundPushEvent outOfBandRecord = new InboundPushEvent { PushEventData = null, Success = true };

            try {
                if (Reader.GetState() != ReaderState.RS_FORWARD_PATH_OPEN) {
                    Reader.SetState(ReaderState.RS_FORWARD_PATH_OPEN, true);
                }

                // timeout is in seconds, so 3 becomes a 3000 ms wait.
                MMM.Readers.ErrorCode eRetVal = Reader.WaitForDocumentOnWindow(timeout * 1000);
                if (eRetVal == MMM.Readers.ErrorCode.EC_OK) {
                    MMM.Readers.CodelineData MRZRead = new MMM.Readers.CodelineData();
                    object oCodelineRead = null;
                    Reader.ReadDocument();
                    // If GetData leaves the object null, the freshly constructed CodelineData
                    // stays in MRZRead.
                    eRetVal = Reader.GetData(DataType.DT_CODELINE, ref oCodelineRead);
                    if (oCodelineRead != null) {
                        MRZRead = (MMM.Readers.CodelineData)oCodelineRead;
                    }

                    //Check PDF417
                    PluginData oPDF417Data;
                    // Each GetPluginData call overwrites eRetVal; below, only oPDF417Data.puData
                    // is checked.
                    eRetVal = Reader.GetPluginData("PDF417", 0, 0, out oPDF417Data);

                    //Check Barcodes
                    PluginData o1DBarcodes = new PluginData();
                    eRetVal = Reader.GetPluginData("1DBarcodes", 0, 0, out o1DBarcodes);

                    //Check QRCode
                    PluginData oQRCodes;
                    eRetVal = Reader.GetPluginData("QRCode", 0, 0, out oQRCodes);

                    // An MRZ takes priority over a PDF417 barcode, and every MRZ read here is
                    // reported as PASSPORT, while DataCallback separates driving licences by
                    // document type.
                    if (mrzData && MRZRead.CheckDigitDataListCount != 0) {
                        string serializedImage = null;
                        if (photoData) {
                            serializedImage = ReadImageData();
                        }

                        // serializedImage is the full photo from ReadImageData, or null when
                        // photoData is off or no photo is available.
                        outOfBandRecord.PushEventData = FormatCodeline(MRZRead, serializedImage);
                        outOfBandRecord.Success = true;
                        outOfBandRecord.PushEventDataEnum = (int)PushEvents.PASSPORT;
                        OnPushSend(outOfBandRecord);
                        OnDataSend(outOfBandRecord.PushEventData);
                        return true;
                    }
                    else if (aamvaData && oPDF417Data.puData != null) {
                        // Reuses oCodelineRead as the out slot for the AAMVA result.
                        eRetVal = Reader.GetData(DataType.DT_AAMVA, ref oCodelineRead);
                        MMM.Readers.AAMVAData aamvaRead = (MMM.Readers.AAMVAData)oCodelineRead;

                        string serializedImage = null;
                        if (photoData) {
                            serializedImage = ReadImageData();
                        }

                        outOfBandRecord.PushEventData = FormatAAMVA(aamvaRead, serializedImage);
                        outOfBandRecord.Success = true;
                        outOfBandRecord.PushEventDataEnum = (int)PushEvents.DRIVERS_LICENSE;
                        OnPushSend(outOfBandRecord);
                        OnDataSend(outOfBandRecord.PushEventData);
                        return true;
                    }
                    else {
                        // Unsupported documents publish Success false with null data, and DataSend
                        // is raised with null as well.
                        outOfBandRecord.PushEventData = null;
                        outOfBandRecord.Success = false;
                        outOfBandRecord.PushEventDataEnum = (int)PushEvents.UNSUPPORTED_DOC_TYPE;
                        OnPushSend(outOfBandRecord);
                        OnDataSend(outOfBandRecord.PushEventData);
                        return false;
                    }
                }
                return false;
            }
            catch (Exception ex) {
                OnDeviceMessage("Error in RequestVisitorData()", ex);
                return false;
            }
        }

        /// <summary>
        /// Pulls the full photo from the last read and returns its JSON-serialised JPEG bytes, or
        /// null when the call fails or returns nothing.
        /// </summary>
        public string ReadImageData() {
            object oImageData = null;
            MMM.Readers.ErrorCode eRetVal = Reader.GetData(DataType.DT_PHOTO, ref oImageData);
            if (oImageData == null || eRetVal != MMM.Readers.ErrorCode.EC_OK) {
                return null;
            }

            return GetEncodedImageFromBitmap(oImageData as Bitmap);
        }

        /// <summary>
        /// Opens the forward path, then returns the reader settings as JSON, or the literal "Error"
        /// on failure or exception.
        /// </summary>
        public string GetSettings() {
            try {
                Reader.SetState(ReaderState.RS_FORWARD_PATH_OPEN, true);
                ReaderSettings readerSettings;
                if (Reader.GetSettings(out readerSettings) == MMM.Readers.ErrorCode.EC_OK) {
                    return JsonConvert.SerializeObject(readerSettings);
                }

                return "Error";
            }
            catch (Exception ex) {
                OnDeviceMessage("Error in GetSettings()", ex);
                return "Error";
            }
        }

        /// <summary>
        /// Reads the current settings, sets or clears the data bits controlled by aamvaData and
        /// photoData, toggles plugins to match, then writes the settings back. If the read fails,
        /// nothing is changed.
        /// </summary>
        public void SetSettings() {
            try {
                ReaderSettings readerSettings;
                if (Reader.GetSettings(out readerSettings) == MMM.Readers.ErrorCode.EC_OK) {
                    if (aamvaData) {
                        // |= sets and &= ~ clears exactly these masks, so the other bits in send,
                        // special and sendRear keep their device values.
                        readerSettings.puDataToSend.send |= 0x100000;
                    }
                    else {
                        readerSettings.puDataToSend.send &= ~0x100000;
                    }

                    if (photoData) {
                        readerSettings.puDataToSend.send |= 0x20;
                        readerSettings.puDataToSend.special |= 0x20;
                        readerSettings.puDataToSend.sendRear |= 0x2;
                        readerSettings.puDataToSend.sendRear |= 0x20;
                    }
                    else {
                        readerSettings.puDataToSend.send &= ~0x20;
                        readerSettings.puDataToSend.special &= ~0x20;
                        readerSettings.puDataToSend.sendRear &= ~0x2;
                        readerSettings.puDataToSend.sendRear &= ~0x20;
                    }
                    // PDF417 follows aamvaData; 1DBarcodes and QRCode follow their own flags.
                    Reader.EnablePlugin("PDF417", aamvaData);
                    Reader.EnablePlugin("1DBarcodes", oneD_Barcode);
                    Reader.EnablePlugin("QRCode", qrCode);

                    // Runs only when GetSettings succeeded, so readerSettings holds the device's
                    // own values.
                    Reader.UpdateSettings(readerSettings);
                }
            }
            catch (Exception ex) {
                OnDeviceMessage("Error in SetSettings()", ex);
            }
        }

        /// <summary>
        /// Polling-path MRZ mapping: FirstName comes from Forename, while the combined name uses
        /// Forenames and Surname.
        /// </summary>
        private ColumnMap FormatCodeline(MMM.Readers.CodelineData codelineRead, string serializedImage = null) {
            ColumnMap dataToReturn = new ColumnMap {
                FirstName = codelineRead.Forename,
                LastName = codelineRead.Surname,
                FirstNameLastName = $"{codelineRead.Forenames} {codelineRead.Surname}",
                ImageData = serializedImage
            };

            int year;
            // Treats DateOfBirth.Year as a two-digit year with a pivot of today's year minus 2000.
            // With a pivot of 25, 30 becomes 1930, while 25 and 10 become 2025 and 2010.
            if (codelineRead.DateOfBirth.Year > DateTime.Today.Year - 2000) {
                year = codelineRead.DateOfBirth.Year + 1900;
            } else {
                year = codelineRead.DateOfBirth.Year + 2000;
            }
            // An impossible day or month makes this constructor throw; RequestVisitorData catches
            // it, reports it, and publishes nothing.
            dataToReturn.DOB = new DateTime(year, codelineRead.DateOfBirth.Month, codelineRead.DateOfBirth.Day);
            return dataToReturn;
        }

        /// <summary>
        /// Polling-path licence mapping. Unlike UpdateColumnMapAAMVA it leaves GovernmentID and
        /// ExpiryDate unset, and it copies DOB with its year unchanged.
        /// </summary>
        private ColumnMap FormatAAMVA(MMM.Readers.AAMVAData aamvaRead, string serializedImage = null) {
            return new ColumnMap {
                FirstName = aamvaRead.Parsed.Forename,
                LastName = aamvaRead.Parsed.Surname,
                FirstNameLastName = aamvaRead.Parsed.FullName,
                HomeAddress = aamvaRead.Parsed.AddressStreet,
                HomeCity = aamvaRead.Parsed.AddressCity,
                HomeState = aamvaRead.Parsed.AddressState,
                HomeZip = aamvaRead.Parsed.AddressPostalCode,
                ImageData = serializedImage,
                DOB = new DateTime(aamvaRead.Parsed.DateOfBirth.Year,
                                    aamvaRead.Parsed.DateOfBirth.Month,
                                    aamvaRead.Parsed.DateOfBirth.Day)
            };
        }

        /// <summary>
        /// Callback-path counterpart of FormatCodeline that fills an existing map in place, using
        /// the same two-digit year pivot. Exceptions are only traced, so fields set before a
        /// failure remain.
        /// </summary>
        private void UpdateColumnMapCodeline(ColumnMap columnMap, MMM.Readers.CodelineData codelineRead) {
            try {
                columnMap.FirstName = codelineRead.Forename;
                columnMap.LastName = codelineRead.Surname;
                columnMap.FirstNameLastName = $"{codelineRead.Forenames} {codelineRead.Surname}";
                int year;
                if (codelineRead.DateOfBirth.Year > DateTime.Today.Year - 2000) {
                    year = codelineRead.DateOfBirth.Year + 1900;
                } else {
                    year = codelineRead.DateOfBirth.Year + 2000;
                }
                columnMap.DOB = new DateTime(year, codelineRead.DateOfBirth.Month, codelineRead.DateOfBirth.Day);
            }
            catch (Exception ex) {
                Trace.WriteLine(ex);
            }
        }

        /// <summary>
        /// Fills the licence fields in place, GovernmentID and ExpiryDate included. If the expiry
        /// date throws, earlier fields stay set, DOB keeps its default, and DataCallback carries on
        /// with the kind already set to DRIVERS_LICENSE.
        /// </summary>
        private void UpdateColumnMapAAMVA(ColumnMap columnMap, MMM.Readers.AAMVAData aamvaRead) {
            try {
                columnMap.FirstName = aamvaRead.Parsed.Forename;
                columnMap.LastName = aamvaRead.Parsed.Surname;
                columnMap.FirstNameLastName = aamvaRead.Parsed.FullName;
                columnMap.HomeAddress = aamvaRead.Parsed.AddressStreet;
                columnMap.HomeCity = aamvaRead.Parsed.AddressCity;
                columnMap.HomeState = aamvaRead.Parsed.AddressState;
                columnMap.HomeZip = aamvaRead.Parsed.AddressPostalCode;
                columnMap.GovernmentID = aamvaRead.Parsed.LicenceNumber;
                columnMap.ExpiryDate = new DateTime(aamvaRead.Parsed.ExpiryDate.Year, aamvaRead.Parsed.ExpiryDate.Month, aamvaRead.Parsed.ExpiryDate.Day);
                columnMap.DOB = new DateTime(aamvaRead.Parsed.DateOfBirth.Year,
                                             aamvaRead.Parsed.DateOfBirth.Month,
                                             aamvaRead.Parsed.DateOfBirth.Day);
            }
            catch (Exception ex) {
                Trace.WriteLine(ex);
            }
        }

        /// <summary>
        /// Encodes at JPEG quality 100 and serialises the bytes with Json.NET, which writes a byte
        /// array as a quoted Base64 string. Callers therefore get a JSON string literal, not bare
        /// Base64.
        /// </summary>
        private string GetEncodedImageFromBitmap(Bitmap image) {
            if (image == null) {
                return null;
            }

            using (MemoryStream imageStream = new MemoryStream()) {
                ImageCodecInfo jpgEncoder = ImageCodecInfo.GetImageEncoders().FirstOrDefault(e => e.FormatID == ImageFormat.Jpeg.Guid);

                EncoderParameters myEncoderParameters = new EncoderParameters(1);
                myEncoderParameters.Param[0] = new EncoderParameter(Encoder.Quality, 100L);
                image.Save(imageStream, jpgEncoder, myEncoderParameters);

                return JsonConvert.SerializeObject(imageStream.ToArray());
            }
        }
        #endregion Methods

        #region Events
        /// <summary>
        /// Raised by the catch blocks with a context message and the caught exception.
        /// </summary>
        public event EventHandler<DeviceMessageEventArgs> DeviceMessage;
        /// <summary>
        /// For every read, PushSend is raised before DataSend.
        /// </summary>
        public event EventHandler<PushSendEventArgs> PushSend;
        public event EventHandler<DataSendEventArgs> DataSend;
        public void OnDeviceMessage(string message, Exception ex) {
            DeviceMessage?.Invoke(this, new DeviceMessageEventArgs(message, ex));
        }

        public void OnPushSend(InboundPushEvent pushEvent) {
            PushSend?.Invoke(this, new PushSendEventArgs(pushEvent));
        }

        /// <summary>
        /// Callback-path overload; it reads dataRecord.DataToSend, so the record must not be null.
        /// </summary>
        public void OnDataSend(AsyncDataRecord dataRecord) {
            DataSend?.Invoke(this, new DataSendEventArgs(dataRecord.DataToSend));
        }

        /// <summary>
        /// Polling-path overload; columnMapData is null for unsupported documents.
        /// </summary>
        public void OnDataSend(ColumnMap columnMapData) {
            DataSend?.Invoke(this, new DataSendEventArgs(columnMapData));
        }
        #endregion Events
    }
}
