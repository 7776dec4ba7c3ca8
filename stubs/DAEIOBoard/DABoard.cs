// Stands in for the maker's data-access library DAEIOBoard (not in the repository): DABoard, the kiosk's one
// entry to its data. Written from the kiosk's calls; each call runs a procedure of the in-process server
// (Server.cs) against the local store, the same way the kiosk's own EXEC batches do.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using DAEIOBoard.BasicData;

namespace DAEIOBoard
{
    public class DABoard
    {
        public DABoard()
        {
            WS = new WebService();
        }

        /// <summary>The back-end service object; here it hands the kiosk's SQL to the in-process server.</summary>
        public WebService WS { get; }

        private static TimeSpan serverTimeZoneOffset;

        /// <summary>The server's clock minus UTC as the server reports it; one value for the process, as there is one server.</summary>
        public TimeSpan ServerTimeZoneOffset
        {
            get => serverTimeZoneOffset;
            set => serverTimeZoneOffset = value;
        }

        internal static TimeSpan SharedServerTimeZoneOffset
        {
            get => serverTimeZoneOffset;
            set => serverTimeZoneOffset = value;
        }

        public TimeSpan ClientTimeZoneOffset => TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now);

        private static Server Srv => Server.Instance;

        public void SetWebServiceURL(string url)
        {
            WS.URL = url;
        }

        // ---- SQL from the kiosk ----

        public DataSet LoadSQL(string sql, bool throwOnError = false)
        {
            try { return Srv.RunBatch(sql); }
            catch when (!throwOnError) { return null; }
        }

        public DataSet LoadSQLFromWeb_Async(string sql, int timeout) => Srv.RunBatch(sql);

        public bool ExecuteSQLFromWeb_Async(string sql, int timeout)
        {
            Srv.RunBatch(sql);
            return true;
        }

        /// <summary>Nothing when the store answers; otherwise the exception that says why not.</summary>
        public object CheckNetwork_Async(int timeout)
        {
            try
            {
                Srv.Ping();
                return null;
            }
            catch (Exception ex)
            {
                return ex;
            }
        }

        public static bool IsConnectionLostException(Exception ex)
        {
            for (var e = ex; e != null; e = e.InnerException)
            {
                if (e is WebException || e is TimeoutException || e is System.Net.Sockets.SocketException || e is IOException) return true;
                if (e is Mono.Data.Sqlite.SqliteException se && (se.ErrorCode == Mono.Data.Sqlite.SQLiteErrorCode.CantOpen || se.ErrorCode == Mono.Data.Sqlite.SQLiteErrorCode.Busy)) return true;
            }
            return false;
        }

        public static List<T> StaticListFromDataSet<T>(DataSet ds) where T : new() => DataMapper.ToList<T>(ds);

        /// <summary>Moves a time between the kiosk's clock and the server's (ServerTimeZoneOffset); inverse goes kiosk to server.</summary>
        public DateTime DateOffset(DateTime dt, bool inverse = false) => inverse ? dt.Add(ServerTimeZoneOffset) : dt.Subtract(ServerTimeZoneOffset);

        // ---- login and versions ----

        public DataSet LoginCheck(string userName, string password, int? organizationSys = null)
            => Srv.Call("LoginCheck", "@UserName", userName, "@Password", password, "@OrganizationSys", organizationSys);

        public DataSet LoginIDCheck(string userID, string userPIN, int? ignorePIN, int organizationSys, int? userSys = null, bool? isBiometricID = null)
            => Srv.Call("eb_LoginIDCheck", "@UserID", userID, "@UserPIN", userPIN, "@IgnorePIN", ignorePIN, "@OrganizationSys", organizationSys, "@UserSys", userSys,
                "@IsBiometricID", isBiometricID == true ? 1 : 0, "@LoadContactInfo", 1);

        public DataSet VersionCheck(int productSys, int? versionSys = null) => Srv.Call("VersionCheck", "@ProductSys", productSys);

        public DataSet GetVersion(int productSys) => Srv.Call("VersionCheck", "@ProductSys", productSys);

        // ---- organisation, locales, formats ----

        public DataSet GetLocales() => Srv.Call("eb_GetLocales");

        public DataSet GetOrganizationLocations(int organizationSys, int? locationSys = null)
            => Srv.Call("eb_GetOrganizationLocations", "@OrganizationSys", organizationSys, "@LocationSys", locationSys);

        public DataSet GetDataTypeFormats(int? dataTypeFormatSys = null) => Srv.Call("GetDataTypeFormats", "@DataTypeFormatSys", dataTypeFormatSys);

        public DataSet GetDataTypeFormats_Async(int? dataTypeFormatSys, int timeout) => GetDataTypeFormats(dataTypeFormatSys);

        public DataSet GetExtendedProperties(int? extendedPropertySys = null) => Srv.Call("GetExtendedProperties", "@ExtendedPropertySys", extendedPropertySys);

        public object ConvertCustomColumnValueToDBType(SettingValueTypes type, object value, bool autoAccountForTimezone)
        {
            if (value == null || value is DBNull) return null;
            switch (type)
            {
                case SettingValueTypes.DateTime:
                case SettingValueTypes.Date:
                case SettingValueTypes.Time:
                case SettingValueTypes.DateTime24Hour:
                case SettingValueTypes.DateTimeSeconds:
                case SettingValueTypes.NullDateTime:
                    var d = value is DateTime dt ? dt : DateTime.Parse(Convert.ToString(value), CultureInfo.CurrentCulture);
                    if (autoAccountForTimezone) d = DateOffset(d, true);
                    return d.ToString(type == SettingValueTypes.Time ? "HH:mm:ss" : type == SettingValueTypes.Date ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
                case SettingValueTypes.TimeSpan:
                    return (value is TimeSpan ts ? ts : TimeSpan.Parse(Convert.ToString(value))).ToString();
                default:
                    return Convert.ToString(value, CultureInfo.InvariantCulture);
            }
        }

        // ---- custom columns, questions ----

        public DataSet SearchCustomColumns(int? customColumnSys = null, string columnName = null, int? settingValueTypeSys = null, bool? currentValue = null, int? columnCategorySys = null,
            int? mappedColumnSys = null, int? profileSys = null, int? dataTypeFormatSys = null, int? organizationSys = null, object arg10 = null, object arg11 = null, object arg12 = null, object arg13 = null, object arg14 = null, object arg15 = null, object arg16 = null, object arg17 = null, object arg18 = null, object arg19 = null, object arg20 = null, object arg21 = null, object arg22 = null, object arg23 = null)
            => Srv.Call("SearchCustomColumns", "@CustomColumnSys", customColumnSys, "@ColumnName", columnName, "@SettingValueTypeSys", settingValueTypeSys, "@CurrentValue", currentValue,
                "@ColumnCategorySys", columnCategorySys, "@DataTypeFormatSys", dataTypeFormatSys, "@OrganizationSys", organizationSys);

        public List<BDCustomColumns> GetCustomColumnsEx(int? organizationSys, int? customColumnSys = null, string columnName = null, bool? currentValue = null, bool? isSystem = null,
            bool? includeOptions = null, UserTypeBitLegendModes? userTypes = null, params ColumnCategorySystems[] categories)
        {
            var ds = Srv.Call("GetCustomColumnsEx", "@OrganizationSys", organizationSys, "@CustomColumnSys", customColumnSys, "@ColumnName", columnName, "@CurrentValue", currentValue,
                "@ColumnCategorySys", categories == null || categories.Length == 0 ? null : string.Join(",", categories.Select(c => (int)c)));
            var columns = DataMapper.ToList<BDCustomColumns>(ds);
            var formats = DataMapper.ToList<BDDataTypeFormats>(GetDataTypeFormats());
            foreach (var c in columns) c.DataTypeFormat = formats.FirstOrDefault(f => f.DataTypeFormatSys == c.DataTypeFormatSys);
            if (ds.Tables.Count > 1)
            {
                var properties = DataMapper.ToList<BDCustomColumnExtendedProperty>(ds.Tables[1]);
                foreach (var c in columns) c.ExtendedProperties = properties.Where(p => p.CustomColumnSys == c.CustomColumnSys).ToList();
            }
            if (includeOptions == true)
                foreach (var c in columns) c.CustomColumnOptions = DataMapper.ToList<BDCustomColumnOptions>(GetCustomColumnOptions(null, new[] { c.CustomColumnSys }, null, true));
            return columns;
        }

        public DataSet GetCustomColumnOptions(int? customColumnOptionSys, int[] customColumnSys, int? localeSys, bool? currentValue)
            => Srv.Call("GetCustomColumnOptions", "@CustomColumnOptionSys", customColumnOptionSys, "@CustomColumnSys", Csv(customColumnSys), "@LocaleSys", localeSys, "@CurrentValue", currentValue);

        public DataSet InsertUpdateCustomColumnOptions(string optionName, int customColumnSys, int organizationSys, bool currentValue, int? customColumnOptionSys, string description, int? displayOrder, int? localeSys = null, string localizedOptionName = null)
            => Srv.Call("InsertUpdateCustomColumnOptions", "@OptionName", optionName, "@CustomColumnSys", customColumnSys, "@OrganizationSys", organizationSys, "@CurrentValue", currentValue,
                "@CustomColumnOptionSys", customColumnOptionSys, "@Description", description, "@DisplayOrder", displayOrder, "@LocaleSys", localeSys, "@LocalizedOptionName", localizedOptionName);

        public DataSet DeleteCustomColumnOptions(int customColumnOptionSys, bool? hardDelete = null)
            => Srv.Call("DeleteCustomColumnOptions", "@CustomColumnOptionSys", customColumnOptionSys, "@HardDelete", hardDelete);

        public DataSet UpdateCustomColumnOptionSortOrder(int organizationSys, IEnumerable<int> customColumnOptionSys, IEnumerable<int> displayOrder)
            => Srv.Call("UpdateCustomColumnOptionSortOrder", "@OrganizationSys", organizationSys, "@CustomColumnOptionSys", Csv(customColumnOptionSys), "@DisplayOrder", Csv(displayOrder));

        public DataSet GetCustomColumnOptionLocalization(int customColumnOptionSys, int organizationSys, int? localeSys)
            => Srv.Call("GetCustomColumnOptionLocalization", "@CustomColumnOptionSys", customColumnOptionSys, "@OrganizationSys", organizationSys, "@LocaleSys", localeSys);

        public DataSet UpdateCustomColumnFile(int customColumnSys, string fileName, byte[] fileData, int? fileSys, bool? currentValue, int? organizationSys)
            => Srv.Call("UpdateCustomColumnFile", "@CustomColumnSys", customColumnSys, "@FileName", fileName, "@FileData", fileData, "@FileSys", fileSys, "@CurrentValue", currentValue);

        public DataSet DeleteCustomColumnFile(int customColumnSys) => Srv.Call("DeleteCustomColumnFile", "@CustomColumnSys", customColumnSys);

        public DataSet GetContactAllColumnValuesFormatted(int organizationSys, int contactSys, int? guestLogSys, List<int> customColumnSys, bool? includeHidden = null)
            => Srv.Call("GetContactAllColumnValuesFormatted", "@OrganizationSys", organizationSys, "@ContactSys", contactSys, "@GuestLogSys", guestLogSys, "@CustomColumnSys", Csv(customColumnSys));

        public void SaveExtendedPropertiesValues(List<BDQuestionExtendedProperty> values)
        {
            foreach (var v in values)
                Srv.Call("SaveExtendedPropertiesValues", "@QuestionSys", v.QuestionSys, "@ExtendedPropertySys", (int)v.ExtendedProperty, "@Value", v.Value);
        }

        public void SaveExtendedPropertiesValues(List<BDCustomColumnExtendedProperty> values)
        {
            foreach (var v in values)
                Srv.Call("SaveExtendedPropertiesValues", "@CustomColumnSys", v.CustomColumnSys, "@ExtendedPropertySys", (int)v.ExtendedProperty, "@Value", v.Value);
        }

        public List<BDQuestion> GetQuestionsEx(int? organizationSys, int? questionSys = null, bool? currentValue = null, bool? displayQuestion = null, int? customColumnSys = null,
            string questionText = null, int? questionProfileSys = null, int? localeSys = null, bool? includeOptions = null, bool? includeDecisions = null)
        {
            var ds = Srv.Call("GetQuestionsEx", "@OrganizationSys", organizationSys, "@QuestionSys", questionSys, "@CurrentValue", currentValue, "@DisplayQuestion", displayQuestion,
                "@CustomColumnSys", customColumnSys, "@QuestionProfileSys", questionProfileSys, "@LocaleSys", localeSys);
            var questions = DataMapper.ToList<BDQuestion>(ds);
            var columns = GetCustomColumnsEx(organizationSys, null, null, null, null, includeOptions);
            foreach (var q in questions)
            {
                q.CustomColumn = columns.FirstOrDefault(c => c.CustomColumnSys == q.CustomColumnSys) ?? new BDCustomColumns { CustomColumnSys = q.CustomColumnSys };
                if (ds.Tables.Count > 1) q.ExtendedProperties = DataMapper.ToList<BDQuestionExtendedProperty>(ds.Tables[1]).Where(p => p.QuestionSys == q.QuestionSys).ToList();
                if (includeOptions == true && localeSys != null)
                    q.CustomColumn.CustomColumnOptions = DataMapper.ToList<BDCustomColumnOptions>(GetCustomColumnOptions(null, new[] { q.CustomColumnSys }, localeSys, true));
                // Loaded whatever includeDecisions says: the question editor passes False and reads the
                // questions' decisions (their skip logic) all the same.
                q.Decisions = DataMapper.ToList<BDQuestionDecision>(GetQuestionDecisions(null, organizationSys, q.QuestionSys));
            }
            return questions;
        }

        public DataSet InsertUpdateQuestions(BDQuestion[] questions)
        {
            DataSet last = null;
            foreach (var q in questions)
                last = Srv.Call("InsertUpdateQuestions", "@QuestionSys", q.QuestionSys, "@CustomColumnSys", q.CustomColumnSys, "@QuestionProfileSys", q.QuestionProfileSys,
                    "@QuestionText", q.QuestionText, "@OptionsCaption", q.OptionsCaption, "@DefaultValue", q.DefaultValue, "@DisplayQuestion", q.DisplayQuestion, "@Required", q.Required,
                    "@DisplayOrder", q.DisplayOrder, "@CurrentValue", q.CurrentValue);
            return last;
        }

        public List<BDQuestionProfile> GetQuestionProfilesEx(int? organizationSys, int? questionProfileSys = null, bool? includeQuestions = null, bool? defaultOnly = null)
        {
            var list = DataMapper.ToList<BDQuestionProfile>(Srv.Call("GetQuestionProfilesEx", "@OrganizationSys", organizationSys, "@QuestionProfileSys", questionProfileSys, "@DefaultOnly", defaultOnly));
            if (includeQuestions == true)
                foreach (var p in list) p.Questions = GetQuestionsEx(organizationSys, null, null, null, null, null, p.QuestionProfileSys);
            return list;
        }

        public DataSet InsertUpdateQuestionProfile(int? questionProfileSys, int organizationSys, string profileName, int? screeningSettingSys)
            => Srv.Call("InsertUpdateQuestionProfile", "@QuestionProfileSys", questionProfileSys, "@OrganizationSys", organizationSys, "@ProfileName", profileName, "@ScreeningSettingSys", screeningSettingSys);

        public DataSet CloneQuestionProfile(int organizationSys, string profileName, int questionProfileSys)
            => Srv.Call("CloneQuestionProfile", "@OrganizationSys", organizationSys, "@ProfileName", profileName, "@QuestionProfileSys", questionProfileSys);

        public DataSet GetQuestionDecisions(int? questionDecisionSys, int? organizationSys, params int[] questionSys)
            => Srv.Call("GetQuestionDecisions", "@QuestionDecisionSys", questionDecisionSys, "@OrganizationSys", organizationSys, "@QuestionSys", Csv(questionSys));

        public DataSet InsertUpdateQuestionDecisions(int questionSys, int? optionSys, int? nextQuestionSys, bool? deleteAll = null)
            => Srv.Call("InsertUpdateQuestionDecisions", "@QuestionSys", questionSys, "@OptionSys", optionSys, "@NextQuestionSys", nextQuestionSys, "@DeleteAll", deleteAll);

        public DataSet UpdateQuestionDecision(int questionSys, int? nextQuestionSys)
            => Srv.Call("UpdateQuestionDecision", "@QuestionSys", questionSys, "@NextQuestionSys", nextQuestionSys);

        public DataSet GetQuestionLocalization(int questionSys, int organizationSys, int? localeSys)
            => Srv.Call("GetQuestionLocalization", "@QuestionSys", questionSys, "@OrganizationSys", organizationSys, "@LocaleSys", localeSys);

        public DataSet InsertUpdateQuestionLocalization(int questionSys, string questionText, string optionsCaption, int organizationSys, int? localeSys)
            => Srv.Call("InsertUpdateQuestionLocalization", "@QuestionSys", questionSys, "@QuestionText", questionText, "@OptionsCaption", optionsCaption, "@OrganizationSys", organizationSys, "@LocaleSys", localeSys);

        public DataSet GetQuestionAnswers(int organizationSys, string guestLogSys)
            => Srv.Call("GetQuestionAnswers", "@OrganizationSys", organizationSys, "@GuestLogSys", guestLogSys);

        public DataSet InsertUpdateQuestionAnswers(int? questionAnswerSys, IList<int> questionSys, int? guestLogSys, IList<int?> customColumnOptionSys, IList<string> answers, IList<DateTime?> answerDates, IList<int?> extra)
        {
            DataSet last = null;
            for (int i = 0; i < questionSys.Count; i++)
                last = Srv.Call("InsertUpdateQuestionAnswers", "@QuestionSys", questionSys[i], "@GuestLogSys", guestLogSys,
                    "@CustomColumnOptionSys", customColumnOptionSys != null && i < customColumnOptionSys.Count ? customColumnOptionSys[i] : null,
                    "@Answer", answers != null && i < answers.Count ? answers[i] : null,
                    "@AnswerDate", answerDates != null && i < answerDates.Count ? answerDates[i] : null);
            return last;
        }

        // ---- "here to see" profiles ----

        public DataSet GetGuestHereToSeeProfiles(int? organizationSys) => Srv.Call("GetGuestHereToSeeProfiles", "@OrganizationSys", organizationSys);

        public DataSet GetGuestHereToSeeProfile(int? guestHereToSeeProfileSys) => Srv.Call("GetGuestHereToSeeProfile", "@GuestHereToSeeProfileSys", guestHereToSeeProfileSys);

        public DataSet GetGuestHereToSeeDefaultProfile(int organizationSys) => Srv.Call("GetGuestHereToSeeDefaultProfile", "@OrganizationSys", organizationSys);

        public DataSet InsertGuestHereToSeeProfile(string profileName, int? organizationSys, object filterType, object displayOption, object defaultSearch, object canBringGuests)
            => Srv.Call("InsertGuestHereToSeeProfile", "@ProfileName", profileName, "@OrganizationSys", organizationSys, "@FilterTypeOption", filterType, "@DisplayTypeOption", displayOption,
                "@DefaultSearch", defaultSearch, "@CanBringGuests", canBringGuests);

        public DataSet DeleteGuestHereToSeeProfile(int guestHereToSeeProfileSys) => Srv.Call("DeleteGuestHereToSeeProfile", "@GuestHereToSeeProfileSys", guestHereToSeeProfileSys);

        public DataSet CloneGuestHereToSeeProfile(int guestHereToSeeProfileSys) => Srv.Call("CloneGuestHereToSeeProfile", "@GuestHereToSeeProfileSys", guestHereToSeeProfileSys);

        public DataSet GetGuestHereToSeeProfileDetails(int? guestHereToSeeProfileSys) => Srv.Call("GetGuestHereToSeeProfileDetails", "@GuestHereToSeeProfileSys", guestHereToSeeProfileSys);

        public DataSet DeleteGuestHereToSeeProfileDetails(int? guestHereToSeeProfileSys) => Srv.Call("DeleteGuestHereToSeeProfileDetails", "@GuestHereToSeeProfileSys", guestHereToSeeProfileSys);

        public DataSet InsertGuestHereToSeeProfileDetails(int? guestHereToSeeProfileSys, int filterSys)
            => Srv.Call("InsertGuestHereToSeeProfileDetails", "@GuestHereToSeeProfileSys", guestHereToSeeProfileSys, "@FilterSys", filterSys);

        public DataSet InsertGuestHereToSeeProfileDetails(int? guestHereToSeeProfileSys, VisitorContactToSeeOptions option, List<int> filterSys)
        {
            DataSet last = null;
            foreach (var s in filterSys ?? new List<int>()) last = InsertGuestHereToSeeProfileDetails(guestHereToSeeProfileSys, s);
            return last;
        }

        // ---- pictures and files ----

        public DataSet GetImages(int? imageSys, bool? currentValue = null, bool? includeData = null, int? contactSys = null, int? userSys = null)
            => Srv.Call("GetImages", "@ImageSys", imageSys, "@CurrentValue", currentValue, "@ContactSys", contactSys, "@UserSys", userSys);

        public DataSet GetMyPictures(int? contactSys, int? userSys) => Srv.Call("GetMyPictures", "@ContactSys", contactSys, "@UserSys", userSys);

        public DataSet AddImage(string uploadedFileName, string extension, int? userSys, int? contactSys, bool? isSignature, int? imageTypeSys = null, bool? makeDefault = null)
            => Srv.Call("AddImage", "@UploadedFileName", uploadedFileName, "@Extension", extension, "@UserSys", userSys, "@ContactSys", contactSys, "@IsSignature", isSignature, "@MakeDefault", makeDefault);

        public DataSet DeleteImage(int? organizationSys, int imageSys, string fileName, bool? isSignature)
            => Srv.Call("DeleteImage", "@ImageSys", imageSys, "@FileName", fileName);

        public bool UploadPicture(int? organizationSys, byte[] data, string fileName, bool? isSignature)
        {
            Srv.Call("UploadPicture", "@OrganizationSys", organizationSys, "@FileName", fileName, "@Data", data);
            return true;
        }

        public byte[] DownloadImage(int? organizationSys, string fileName)
        {
            var ds = Srv.Call("DownloadImage", "@OrganizationSys", organizationSys, "@FileName", fileName);
            return ds.Tables[0].Rows.Count == 0 ? null : ds.Tables[0].Rows[0]["Data"] as byte[];
        }

        public DataSet GetFiles(int[] fileSys, bool? includeData, ref bool hasError)
        {
            try
            {
                hasError = false;
                return Srv.Call("GetFiles", "@FileSys", Csv(fileSys), "@IncludeData", includeData);
            }
            catch
            {
                hasError = true;
                throw;
            }
        }

        public byte[] DownloadFile(int? organizationSys, int fileSys)
        {
            var ds = Srv.Call("GetFiles", "@FileSys", fileSys.ToString(), "@IncludeData", true);
            return ds.Tables[0].Rows.Count == 0 ? null : ds.Tables[0].Rows[0]["FileData"] as byte[];
        }

        public byte[] DownloadFile(int fileSys) => DownloadFile(null, fileSys);

        public DataSet DeleteFile(int fileSys) => Srv.Call("DeleteFile", "@FileSys", fileSys);

        // ---- report templates ----

        public DataSet GetReportTemplateList(int? organizationSys, string name) => Srv.Call("GetReportTemplateList", "@OrganizationSys", organizationSys, "@Name", name);

        public DataSet DeleteReportTemplate(int? printTemplateSys, int? organizationSys, string name)
            => Srv.Call("DeleteReportTemplate", "@PrintTemplateSys", printTemplateSys, "@OrganizationSys", organizationSys, "@Name", name);

        // ---- devices, biometrics, screening ----

        public List<BDIOTDevice> GetIOTDevices(int? organizationSys) => DataMapper.ToList<BDIOTDevice>(Srv.Call("GetIOTDevices", "@OrganizationSys", organizationSys));

        public DataSet InsertUpdateIOTDevice(BDIOTDevice device, int? userSys, int? organizationSys)
            => Srv.Call("InsertUpdateIOTDevice", "@IOTDeviceSys", device.IOTDeviceSys, "@IOTDeviceName", device.IOTDeviceName, "@IpAddress", device.IpAddress, "@Port", device.Port,
                "@Terminal", device.Terminal, "@OptCredential", device.OptCredential, "@DeviceTypeId", device.DeviceTypeId, "@IOTRuleSys", device.IOTRuleSys, "@CurrentValue", device.CurrentValue,
                "@UserSys", userSys, "@OrganizationSys", organizationSys);

        public DataSet GetBiometrics(int? organizationSys) => Srv.Call("GetBiometrics", "@OrganizationSys", organizationSys);

        public DataSet InsertUpdateBiometrics(int? biometricSys, string biometricID, string contactName, int? organizationSys, int? contactSys, int? guestLogSys)
            => Srv.Call("InsertUpdateBiometrics", "@BiometricSys", biometricSys, "@BiometricID", biometricID, "@ContactName", contactName, "@OrganizationSys", organizationSys, "@ContactSys", contactSys, "@GuestLogSys", guestLogSys);

        public DataSet FlagBiometricForDelete(string biometricID) => Srv.Call("FlagBiometricForDelete", "@BiometricID", biometricID);

        public DataSet GetScreeningSetting(int screeningSettingSys) => Srv.Call("GetScreeningSetting", "@ScreeningSettingSys", screeningSettingSys);

        public int InsertUpdateScreeningSetting(BDScreeningSettings s)
        {
            var ds = Srv.Call("InsertUpdateScreeningSetting", "@ScreeningSettingSys", s.ScreeningSettingSys, "@TemperatureMin", s.TemperatureMin, "@TemperatureMax", s.TemperatureMax,
                "@AlertEmail", s.AlertEmail, "@TemperatureServicePort", s.TemperatureServicePort, "@AllowManualTemperatureEntry", s.AllowManualTemperatureEntry,
                "@FailStatusSysGuest", s.FailStatusSysGuest, "@FailStatusSysStaff", s.FailStatusSysStaff, "@PassStatusSysGuest", s.PassStatusSysGuest, "@PassStatusSysStaff", s.PassStatusSysStaff,
                "@ForwardingAddress", s.ForwardingAddress, "@HideTemperature", s.HideTemperature, "@ShowCelcius", s.ShowCelcius,
                "@FailMessageToGuest", s.FailMessageToGuest, "@FailMessageToStaff", s.FailMessageToStaff, "@CurrentValue", s.CurrentValue);
            return Convert.ToInt32(ds.Tables[0].Rows[0][0]);
        }

        // ---- guests ----

        public DataSet GetLastGuestLogForContact(int contactSys) => Srv.Call("GetLastGuestLogForContact", "@ContactSys", contactSys);

        public DataSet ContactGroupsAdd(int contactSys, object groupSys, int userSys, int? organizationSys, bool? removeOthers)
            => Srv.Call("eb_ContactGroupsAdd", "@ContactSys", contactSys, "@GroupSys", groupSys, "@UserSys", userSys, "@OrganizationSys", organizationSys);

        // ---- views and boards ----

        public DataSet Views_GetByViewSys(int viewSys) => Srv.Call("Views_GetByViewSys", "@ViewSys", viewSys);

        public DataSet Views_GetByViewSys_Async(int viewSys, int timeout) => Views_GetByViewSys(viewSys);

        private static readonly string[] ViewParams =
        {
            "@ViewSys", "@ViewName", "@OrganizationSys", "@UserSys", "@FontSize", "@HeaderColor", "@RepeatColumns", "@ContactSys", "@RefreshInterval", "@FilterLocationSys",
            "@FilterStatusSys", "@ShowColumnHeaders", "@ShowRefreshingIn", "@DisplayGuests", "@DisplayUsers", "@FilterStatusLocationSys", "@FilterGroupSys", "@ColorReferenceSys",
            "@AutoScroll", "@AutoScrollInterval", "@Grouping", "@SubGroupByType", "@GroupByTypeSys", "@GroupScrollInterval", "@ShowEmptyGroups", "@BoardType", "@HTMLStatusBoardSys", "@DisplayResources",
        };

        public DataSet Views_Insert(params object[] args) => Srv.Call("Views_Insert", Positional(args, ViewParams));

        public DataSet Views_Update(params object[] args) => Srv.Call("Views_Update", Positional(args, ViewParams));

        public DataSet GetViewCustomColumns(int? viewCustomColumnSys = null, int? viewSys = null, int? customColumnSys = null)
            => Srv.Call("GetViewCustomColumns", "@ViewCustomColumnSys", viewCustomColumnSys, "@ViewSys", viewSys, "@CustomColumnSys", customColumnSys);

        public DataSet GetViewFilters(int? viewFilterSys = null, int? viewSys = null, int? customColumnSys = null, int? filterTypeSys = null)
            => Srv.Call("GetViewFilters", "@ViewFilterSys", viewFilterSys, "@ViewSys", viewSys, "@CustomColumnSys", customColumnSys);

        public DataSet GetViewGroupByHeaders(int? viewGroupByHeaderSys = null, int? viewSys = null, int? customColumnSys = null, int? groupByTypeSys = null)
            => Srv.Call("GetViewGroupByHeaders", "@ViewGroupByHeaderSys", viewGroupByHeaderSys, "@ViewSys", viewSys, "@CustomColumnSys", customColumnSys);

        public DataSet[] GetAllAtOnceCustomColumns_View_VCustomColumns_VGroup_Org_OrgSettings_DTFormats_Async(int organizationSys, int viewSys, int timeout)
            => Srv.CallMany("GetAllAtOnceCustomColumns_View_VCustomColumns_VGroup_Org_OrgSettings_DTFormats", "@OrganizationSys", organizationSys, "@ViewSys", viewSys);

        public DataSet[] GetAllAtOnceCustomColumns_View_Org_OrgSettings_DTFormats_Async(int organizationSys, int viewSys, int timeout)
            => Srv.CallMany("GetAllAtOnceCustomColumns_View_Org_OrgSettings_DTFormats", "@OrganizationSys", organizationSys, "@ViewSys", viewSys);

        public DataSet[] GetAllAtOnceUserStatusesForGrouping_FlattenContactColumnValues_Async(int organizationSys, int? filterLocationSys, int? filterStatusSys, int? filterGroupSys,
            int? filterStatusLocationSys, int? contactSys, int? userTypeSys, int? viewSys, int? columnSearch, bool? currentValue, int timeout)
            => Board(() => Srv.CallMany("GetAllAtOnceUserStatusesForGrouping_FlattenContactColumnValues", "@OrganizationSys", organizationSys, "@FilterLocationSys", filterLocationSys,
                "@FilterStatusSys", filterStatusSys, "@FilterGroupSys", filterGroupSys, "@FilterStatusLocationSys", filterStatusLocationSys, "@ContactSys", contactSys,
                "@UserTypeSys", userTypeSys, "@ViewSys", viewSys, "@ColumnSearch", columnSearch));

        public DataSet[] GetAllAtOnceUserStatuses_FlattenContactColumnValues_Async(int organizationSys, int? filterLocationSys, int? filterStatusSys, int? filterGroupSys,
            int? filterStatusLocationSys, int? contactSys, int? userTypeSys, int? viewSys, bool? currentValue, int timeout)
            => Board(() => Srv.CallMany("GetAllAtOnceUserStatuses_FlattenContactColumnValues", "@OrganizationSys", organizationSys, "@FilterLocationSys", filterLocationSys,
                "@FilterStatusSys", filterStatusSys, "@FilterGroupSys", filterGroupSys, "@FilterStatusLocationSys", filterStatusLocationSys, "@ContactSys", contactSys,
                "@UserTypeSys", userTypeSys, "@ViewSys", viewSys));

        /// <summary>A board call: what the store returns is kept in the cache as Board (its tables Table, Table1, …); while the store can't be reached, that cache answers.</summary>
        private static DataSet[] Board(Func<DataSet[]> call)
        {
            DataSet[] sets;
            try
            {
                sets = call();
            }
            catch (Exception ex) when (IsConnectionLostException(ex))
            {
                var cached = Cache.Load(DSName.Board);
                if (!cached.Success) throw;
                return Server.Split(cached.Data);
            }
            var board = new DataSet("NewDataSet");
            foreach (var t in sets.Select(x => x.Tables[0].Copy()))
            {
                t.TableName = board.Tables.Count == 0 ? "Table" : "Table" + board.Tables.Count;
                board.Tables.Add(t);
            }
            Cache.Save(DSName.Board, board);
            return sets;
        }

        public DataSet GetAllHTMLStatusBoards(int? organizationSys, int? htmlStatusBoardTypeSys)
            => Srv.Call("GetAllHTMLStatusBoards", "@OrganizationSys", organizationSys, "@HTMLStatusBoardTypeSys", htmlStatusBoardTypeSys);

        public DataSet GetHTMLStatusBoard_Async(int? htmlStatusBoardSys, int? organizationSys, int timeout)
            => Srv.Call("GetHTMLStatusBoard", "@HTMLStatusBoardSys", htmlStatusBoardSys, "@OrganizationSys", organizationSys);

        public DataSet GetHTMLStatusBoardVersion(int? htmlStatusBoardSys, int? organizationSys)
            => Srv.Call("GetHTMLStatusBoardVersion", "@HTMLStatusBoardSys", htmlStatusBoardSys, "@OrganizationSys", organizationSys);

        // ---- rooms and events ----

        public DataSet GetResourceList_Async(int? organizationSys, int? resourceSys, int timeout) => Srv.Call("GetResourceList", "@OrganizationSys", organizationSys, "@ResourceSys", resourceSys);

        public DataSet GetResourceStatuses(int? organizationSys, int? resourceSys, int? resourceStatusSys)
            => Srv.Call("GetResourceStatuses", "@OrganizationSys", organizationSys, "@ResourceSys", resourceSys, "@ResourceStatusSys", resourceStatusSys);

        public DataSet GetResourcesCurrentStatus(int? organizationSys, int? resourceSys, int? viewSys)
            => Srv.Call("GetResourcesCurrentStatus", "@OrganizationSys", organizationSys, "@ResourceSys", resourceSys);

        public DataSet SetResourceStatus(int resourceSys, bool? isAvailable, object userSys, object contactSys, object statusSys, object sessionSys, object comment, object returnDate)
            => Srv.Call("SetResourceStatus", "@ResourceSys", resourceSys, "@IsAvailable", isAvailable, "@UserSys", userSys, "@SessionSys", sessionSys);

        public DataSet CheckResourceAvailability(int? organizationSys, int? eventSys, DateTime startDateTime, DateTime endDateTime, int? resourceSys)
            => Srv.Call("CheckResourceAvailability", "@OrganizationSys", organizationSys, "@EventSys", eventSys, "@StartDateTime", startDateTime, "@EndDateTime", endDateTime, "@ResourceSys", resourceSys);

        private static readonly string[] EventParams =
        {
            "@KioskID", "@EventSys", "@OrganizationSys", "@EventName", "@EventDescription", "@StartDateTime", "@EndDateTime", "@UserSys", "@ContactSys", "@AllDay", "@ExcludeMe",
            "@AddFutureStatus", "@MeOnly", "@FutureStatus", "@AutoReturnStatus", "@FutureStatusMessage", "@PrivateNote", "@EmailNote", "@AutoAccept", "@ResourceSysString",
            "@ContactSysString", "@AccountSys", "@LocationSys", "@Recurrence", "@RecurringTypeSys", "@RunOnceLaunchDateTime", "@DailyFrequencyTypeSys", "@DurationStartDate",
            "@DurationEndDate", "@DailyStartTime", "@DailyEndTime", "@DailyOccursOnceTime", "@DailyOccursEvery", "@RecursEveryPeriod", "@SelectedDayCode", "@MonthlyDay",
            "@MonthlyFrequencyTypeSys", "@MonthlyWeekOrderSys", "@OccurrenceDurationInSeconds", "@ScheduleDescription",
        };

        public DataSet InsertUpdateEvents(params object[] args) => Srv.Call("InsertUpdateEvents", Positional(args, EventParams));

        // ---- offline cache ----

        public CacheOperationResult SaveDataToCache(DSName name, DataSet data, bool overwrite) => Cache.Save(name, data);

        public CacheOperationResult LoadDataFromCache(DSName name, bool throwOnMissing) => Cache.Load(name);

        public DateTime CheckCacheAge(DSName name) => Cache.Age(name);

        public void ClearCache(DSName name) => Cache.Clear(name);

        public bool CheckForSavedUpdates() => Cache.HasQueuedStatus();

        public void SaveStatusUpdate(string sql, bool append) => Cache.QueueStatus(sql);

        public void UpdateStatusInCache(object contactSys, object statusSys, string status, string comment, string color, object returningDate)
            => Cache.UpdateStatus(Convert.ToInt32(contactSys), Convert.ToInt32(statusSys), status, comment, color, returningDate);

        public CacheOperationResult UpdateStatusInDatabase(int userSys, long sessionSys, bool clearAfter) => Cache.ReplayStatus(this, userSys, sessionSys);

        // ---- helpers ----

        private static string Csv<T>(IEnumerable<T> values) => values == null ? null : string.Join(",", values);

        private static object[] Positional(object[] args, params string[] names)
        {
            var list = new List<object>();
            for (int i = 0; i < names.Length && args != null && i < args.Length; i++)
            {
                list.Add(names[i]);
                list.Add(args[i]);
            }
            return list.ToArray();
        }
    }
}
