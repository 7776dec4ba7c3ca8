// Stands in for the maker's data-access library DAEIOBoard (not in the repository): the BasicData row
// classes, written from the kiosk's callers. Properties carry the result column names; DataMapper fills them.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using HelperLibrary;

namespace DAEIOBoard.BasicData
{
    public interface IBasicData
    {
        int Sys { get; }
        string Name { get; }
    }

    public enum GuestHereToSeeTypes
    {
        List = 1,
        Buttons = 2,
    }

    public enum SettingGroupTypes
    {
        Demographics = 1,
        DemographicsWithTab = 2,
    }

    public class BDLoginCheck
    {
        public int UserSys { get; set; }
        public int? ContactSys { get; set; }
        public int OrganizationSys { get; set; }
        public int PrimaryOrganizationSys { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
        public string LicenseKey { get; set; }
        public DateTime ServerTime { get; set; }
    }

    public class BDUserInfo
    {
        public int? OrganizationSys { get; set; }
        public int ContactSys { get; set; }
        public int GuestLogSys { get; set; }
    }

    public class BDOrganization
    {
        public int OrganizationSys { get; set; }
        public bool Healthcare { get; set; }
    }

    public class BDCompanySettings
    {
        public bool ShowPatientsOnlyInStatusBoard { get; set; }
    }

    public class BDLocale : IBasicData
    {
        public BDLocale()
        {
        }

        public BDLocale(int localeSys)
        {
            LocaleSys = localeSys;
        }

        public int LocaleSys { get; set; }
        public string localeIdentifier { get; set; }
        public string LocaleName { get; set; }
        public bool RightToLeft { get; set; }
        int IBasicData.Sys => LocaleSys;
        string IBasicData.Name => LocaleName;
        public override bool Equals(object obj) => obj is BDLocale other && other.LocaleSys == LocaleSys;
        public override int GetHashCode() => LocaleSys;
        public override string ToString() => LocaleName ?? localeIdentifier;
    }

    public class BDLocation : IBasicData
    {
        public int LocationSys { get; set; }
        public string LocationName { get; set; }
        public int OrganizationSys { get; set; }
        public int Sys => LocationSys;
        public string Name => LocationName;
    }

    public class BDStatus : IBasicData
    {
        public BDStatus()
        {
        }

        public BDStatus(int statusSys, string status)
        {
            StatusSys = statusSys;
            Status = status;
        }

        public int StatusSys { get; set; }
        public string Status { get; set; }
        public string StatusTypeName { get; set; }
        public string Color { get; set; }
        int IBasicData.Sys => StatusSys;
        string IBasicData.Name => Status;
        public override string ToString() => Status;

        /// <summary>A stored comment may carry a "[…]" prefix the server adds; the text after it is the comment.</summary>
        public static string ParseFormatedComment(string comment)
        {
            if (string.IsNullOrEmpty(comment)) return comment;
            int i = comment.IndexOf(']');
            return comment.StartsWith("[") && i > 0 ? comment.Substring(i + 1).Trim() : comment;
        }
    }

    public class BDGroup : IBasicData
    {
        public int GroupSys { get; set; }
        public string GroupName { get; set; }
        int IBasicData.Sys => GroupSys;
        public string Name => GroupName;
    }

    public class BDVersions
    {
        public int VersionSys { get; set; }
        public string Version { get; set; }
        public string HttpURL { get; set; }
    }

    public class BDTemplate
    {
        public int PrintTemplateSys { get; set; }
        public string Name { get; set; }
        public byte[] TemplateData { get; set; }
        public override string ToString() => Name;
    }

    public class BDDataTypeFormats
    {
        public int DataTypeFormatSys { get; set; }
        public string StringDataFormat { get; set; }
        public string Format { get => StringDataFormat; set => StringDataFormat = value; }
        public string DataTypeFormatName { get; set; }
    }

    public class BDFiles
    {
        public int FileSys { get; set; }
        public string OriginalFileName { get; set; }
        public string FileName { get; set; }
        public byte[] FileData { get; set; }
    }

    public class BDImage
    {
        public int ImageSys { get; set; }
        public string FileName { get; set; }
        public string UploadedFileName { get; set; }
        public byte[] ImageData { get; set; }

        public class IDImageExtendedProperty
        {
            public bool StoreImage { get; set; }
            public bool ReplaceExisting { get; set; }
            public bool OnlyIfNewer { get; set; }
            public bool MakeDefault { get; set; }
        }
    }

    public class BDBiometrics
    {
        public int BiometricSys { get; set; }
        public string BiometricID { get; set; }
        public int? ContactSys { get; set; }
        public string ContactName { get; set; }
        public bool CurrentValue { get; set; }
    }

    public class BDIOTDevice
    {
        public int IOTDeviceSys { get; set; }
        public string IOTDeviceName { get; set; }
        public string IpAddress { get; set; }
        public string Port { get; set; }
        public string Terminal { get; set; }
        public string OptCredential { get; set; }
        public string DeviceTypeId { get; set; }
        public int IOTRuleSys { get; set; }
        public bool CurrentValue { get; set; }

        public static BDIOTDevice SelectByDeviceSys(IEnumerable<BDIOTDevice> devices, int deviceSys)
        {
            return devices?.FirstOrDefault(d => d.IOTDeviceSys == deviceSys);
        }

        public static BDIOTDevice Clone(BDIOTDevice device) => (BDIOTDevice)device?.MemberwiseClone();

        public override string ToString() => IOTDeviceName;
    }

    public class BDResource
    {
        public BDResource()
        {
        }

        public BDResource(int resourceSys, string resourceName)
        {
            ResourceSys = resourceSys;
            ResourceName = resourceName;
        }

        public int ResourceSys { get; set; }
        public string ResourceName { get; set; }
        public override string ToString() => ResourceName;
    }

    public class BDResourceStatus
    {
        public static readonly Color DefaultAvailableColor = Color.LimeGreen;
        public static readonly Color DefaultInUseColor = Color.Red;
        public int ResourceSys { get; set; }
        public string ResourceName { get; set; }
        public string ResourceDescription { get; set; }
        public string ModelNumber { get; set; }
        public string SerialNumber { get; set; }
        public string ResourceStatusName { get; set; }
        public int ResourceStatusSys { get; set; }
        public bool Unavailable { get; set; }
        public Color BackColor { get; set; }
    }

    public class BDViews
    {
        public int ViewSys { get; set; }
        public bool DisplayGuests { get; set; }
        public bool DisplayUsers { get; set; }
        public bool DisplayResources { get; set; }
        public int? FilterGroupSys { get; set; }
        public int? FilterLocationSys { get; set; }
        public int? FilterStatusLocationSys { get; set; }
        public int? FilterStatusSys { get; set; }
        public int? HTMLStatusBoardSys { get; set; }
    }

    public class BDHTMLStatusBoards
    {
        public int HTMLStatusBoardSys { get; set; }
        public int HTMLStatusBoardTypeSys { get; set; }
        public string BoardCode { get; set; }
        public string BoardLayout { get; set; }
        public string AdapterLayout { get; set; }
        public string BoardStyle { get; set; }
        public int BoardVersion { get; set; }
    }

    public class BDScreeningSettings
    {
        public int ScreeningSettingSys { get; set; }
        public decimal TemperatureMin { get; set; }
        public decimal TemperatureMax { get; set; }
        public string AlertEmail { get; set; }
        public int? TemperatureServicePort { get; set; }
        public bool? AllowManualTemperatureEntry { get; set; }
        public int? FailStatusSysGuest { get; set; }
        public int? FailStatusSysStaff { get; set; }
        public int? PassStatusSysGuest { get; set; }
        public int? PassStatusSysStaff { get; set; }
        public string ForwardingAddress { get; set; }
        public bool? HideTemperature { get; set; }
        public bool? ShowCelcius { get; set; }
        public string FailMessageToGuest { get; set; }
        public string FailMessageToStaff { get; set; }
        public bool CurrentValue { get; set; }
    }

    public class BDGuestHereToSeeProfile
    {
        public int GuestHereToSeeProfileSys { get; set; }
        public string ProfileName { get; set; }
        public int OrganizationSys { get; set; }
        public bool DefaultProfile { get; set; }
        public bool CurrentValue { get; set; }
        public bool? ShowAll { get; set; }
        public string DisplayTypeName { get; set; }
        public int DisplayTypeOption { get; set; }
        public string FilterTypeName { get; set; }
        public VisitorContactToSeeOptions FilterTypeOption { get; set; }
        public override string ToString() => ProfileName;
    }

    public class BDExtendedProperty
    {
        public int ExtendedPropertySys { get; set; }
        public string ExtendedPropertyName { get; set; }
        public string DefaultValue { get; set; }
    }

    /// <summary>A stored value of an extended property, for a question or a custom column.</summary>
    public abstract class BDExtendedPropertyValue
    {
        public ExtendedProperties ExtendedProperty { get; set; }
        public string Value { get; set; }
        internal abstract int OwnerSys { get; set; }
    }

    public class BDQuestionExtendedProperty : BDExtendedPropertyValue
    {
        public int QuestionSys { get; set; }
        internal override int OwnerSys { get => QuestionSys; set => QuestionSys = value; }

        public static bool Save(int? organizationSys, IEnumerable<BDQuestionExtendedProperty> values)
        {
            new DABoard().SaveExtendedPropertiesValues(values.ToList());
            return true;
        }
    }

    public class BDCustomColumnExtendedProperty : BDExtendedPropertyValue
    {
        public int CustomColumnSys { get; set; }
        internal override int OwnerSys { get => CustomColumnSys; set => CustomColumnSys = value; }

        public static bool Save(int? organizationSys, IEnumerable<BDCustomColumnExtendedProperty> values)
        {
            new DABoard().SaveExtendedPropertiesValues(values.ToList());
            return true;
        }
    }

    [Microsoft.VisualBasic.CompilerServices.StandardModule]
    public static class BDExtendedPropertyValueEx
    {
        public static T GetValue<T>(this IEnumerable<BDExtendedPropertyValue> values, ExtendedProperties property, T defaultValue = default(T))
        {
            var found = values?.FirstOrDefault(v => v.ExtendedProperty == property);
            return found == null ? defaultValue : DataMapper.ConvertTo<T>(found.Value, defaultValue);
        }

        public static T GetDefaultValue<T>(IEnumerable<BDExtendedProperty> properties, ExtendedProperties property, T defaultValue)
        {
            var found = properties?.FirstOrDefault(p => p.ExtendedPropertySys == (int)property);
            return found == null || found.DefaultValue == null ? defaultValue : DataMapper.ConvertTo<T>(found.DefaultValue, defaultValue);
        }

        public static void AddUpdateValue<T>(this List<BDQuestionExtendedProperty> values, int ownerSys, ExtendedProperties property, T value)
            => AddUpdate(values, ownerSys, property, ToRaw(value));

        public static void AddUpdateValue<T>(this List<BDCustomColumnExtendedProperty> values, int ownerSys, ExtendedProperties property, T value)
            => AddUpdate(values, ownerSys, property, ToRaw(value));

        public static void AddUpdateRawValue(this List<BDQuestionExtendedProperty> values, int ownerSys, ExtendedProperties property, string value)
            => AddUpdate(values, ownerSys, property, value);

        public static void AddUpdateRawValue(this List<BDCustomColumnExtendedProperty> values, int ownerSys, ExtendedProperties property, string value)
            => AddUpdate(values, ownerSys, property, value);

        private static string ToRaw(object value)
        {
            if (value == null || value is DBNull) return null;
            if (value is Enum) return Convert.ToInt32(value).ToString();
            if (value is DateTime d) return d.ToString("o");
            return Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
        }

        private static void AddUpdate<T>(List<T> values, int ownerSys, ExtendedProperties property, string raw) where T : BDExtendedPropertyValue, new()
        {
            var found = values.FirstOrDefault(v => v.OwnerSys == ownerSys && v.ExtendedProperty == property);
            if (found == null)
            {
                found = new T { ExtendedProperty = property };
                found.OwnerSys = ownerSys;
                values.Add(found);
            }
            found.Value = raw;
        }
    }

    public class BDCustomColumnOptions : IBasicData
    {
        public int CustomColumnOptionSys { get; set; }
        public int CustomColumnSys { get; set; }
        public int OrganizationSys { get; set; }
        public string OptionName { get; set; }
        public string Description { get; set; }
        public int? DisplayOrder { get; set; }
        public bool CurrentValue { get; set; }
        int IBasicData.Sys => CustomColumnOptionSys;
        string IBasicData.Name => OptionName;
        public override string ToString() => OptionName;
    }

    public class BDDataTypeFormat : BDDataTypeFormats
    {
    }

    public class BDCustomColumns : IBasicData
    {
        public int CustomColumnSys { get; set; }
        public int OrganizationSys { get; set; }
        public string ColumnName { get; set; }
        public SettingValueTypes SettingValueType { get; set; }
        public int SettingValueTypeSys { get => (int)SettingValueType; set => SettingValueType = (SettingValueTypes)value; }
        public CustomColumnMappedColumn MappedColumn { get; set; }
        public string MappedColumnName { get; set; }
        public int DataTypeFormatSys { get; set; }
        public int? ColumnCategorySys { get; set; }
        public int? ProfileSys { get; set; }
        public int FileSys { get; set; }
        public BDFiles File { get; set; }
        public BDDataTypeFormats DataTypeFormat { get; set; }
        public string DefaultText { get; set; }
        public string DefaultValue { get; set; }
        public bool ShowOptionAsButton { get; set; }
        public bool AutoAccountForTimezone { get; set; }
        public bool ForGuests { get; set; }
        public List<BDCustomColumnOptions> CustomColumnOptions { get; set; } = new List<BDCustomColumnOptions>();
        public List<BDCustomColumnExtendedProperty> ExtendedProperties { get; set; } = new List<BDCustomColumnExtendedProperty>();
        public int Sys => CustomColumnSys;
        public string Name => ColumnName;

        /// <summary>Whether a board can show the column: not a picture, signature, file or media column, and its format (if any) among the known ones.</summary>
        public bool IsVisibleInKioskView(List<BDDataTypeFormats> dataTypeFormatList)
        {
            switch (SettingValueType)
            {
                case SettingValueTypes.Picture:
                case SettingValueTypes.Webcam:
                case SettingValueTypes.Signature:
                case SettingValueTypes.Video:
                case SettingValueTypes.File:
                case SettingValueTypes.WebPageViewer:
                case SettingValueTypes.DocumentViewer:
                case SettingValueTypes.Agreement:
                case SettingValueTypes.Label:
                    return false;
            }
            return DataTypeFormatSys == 0 || dataTypeFormatList == null || dataTypeFormatList.Any(f => f.DataTypeFormatSys == DataTypeFormatSys);
        }

        public Item GetItem() => new Item(ColumnName, CustomColumnSys);
        public Item CreateItem() => new Item(ColumnName, CustomColumnSys);

        public override string ToString() => ColumnName;

        public class NameComparer : IComparer<BDCustomColumns>
        {
            public int Compare(BDCustomColumns x, BDCustomColumns y) => string.Compare(x?.ColumnName, y?.ColumnName, StringComparison.CurrentCultureIgnoreCase);
        }

        /// <summary>Formats a stored value of the column by its data type format (a .NET format string).</summary>
        public static string GetColumnValueFormatted(BDCustomColumns column, BDDataTypeFormats format, object value)
        {
            if (value == null || value is DBNull) return string.Empty;
            if (format != null && !string.IsNullOrEmpty(format.StringDataFormat))
            {
                if (value is DateTime d) return d.ToString(format.StringDataFormat);
                if (DateTime.TryParse(Convert.ToString(value), out var pd) && column != null &&
                    (column.SettingValueType == SettingValueTypes.DateTime || column.SettingValueType == SettingValueTypes.Date || column.SettingValueType == SettingValueTypes.Time))
                    return pd.ToString(format.StringDataFormat);
                if (value is IFormattable f) return f.ToString(format.StringDataFormat, null);
            }
            return Convert.ToString(value);
        }
    }

    public class BDQuestionDecision
    {
        public int QuestionDecisionSys { get; set; }
        public int QuestionSys { get; set; }
        public int? OptionSys { get; set; }
        public int? NextQuestionSys { get; set; }
        public string NextQuestionText { get; set; }
    }

    public class BDQuestion
    {
        public int QuestionSys { get; set; }
        public int CustomColumnSys { get; set; }
        public int? QuestionProfileSys { get; set; }
        public BDCustomColumns CustomColumn { get; set; } = new BDCustomColumns();
        public List<BDQuestionExtendedProperty> ExtendedProperties { get; set; } = new List<BDQuestionExtendedProperty>();
        public List<BDQuestionDecision> Decisions { get; set; } = new List<BDQuestionDecision>();
        public string QuestionText { get; set; }
        public string OptionsCaption { get; set; }
        public string DefaultValue { get; set; }
        public bool DisplayQuestion { get; set; }
        public bool Required { get; set; }
        public int? DisplayOrder { get; set; }
        public int? NextQuestionSys { get; set; }
        public bool QuestionShown { get; set; }
        public bool RequiresTemperature { get; set; }
        public bool AutoPopulate { get; set; }
        public bool AutoProceed { get; set; }
        public bool SkipAnswered { get; set; }
        public int DaysToSkip { get; set; }
        public int HoursToSkip { get; set; }
        public bool IsSystem { get; set; }
        public bool ShowToFirstPreReg { get; set; }
        public bool HideOnPrereg { get; set; }
        public bool RequireOnPrereg { get; set; }
        public int TextAlignment { get; set; }
        public ContentAlignment TextContentAlignment => Enum.IsDefined(typeof(ContentAlignment), TextAlignment) ? (ContentAlignment)TextAlignment : ContentAlignment.TopLeft;
        public bool AllowHTML { get; set; }
        public bool AllowRichText { get; set; }
        public int? QuestionRenderTypeSys { get; set; }
        public bool CurrentValue { get; set; }
        public DateTime DateCreated { get; set; }

        public static bool SaveLite(int? organizationSys, IEnumerable<BDQuestion> questions)
        {
            new DABoard().InsertUpdateQuestions(questions.ToArray());
            return true;
        }
    }

    public class BDQuestionProfile
    {
        public int QuestionProfileSys { get; set; }
        public string ProfileName { get; set; }
        public bool? DefaultProfile { get; set; }
        public int? ScreeningSettingSys { get; set; }
        public List<BDQuestion> Questions { get; set; } = new List<BDQuestion>();
        public override string ToString() => ProfileName;
    }

    public class BDEvents
    {
        public int EventSys { get; set; }
        public string EventName { get; set; }
        public string EventDescription { get; set; }
        public DateTime StartDateTime { get; set; }
        public DateTime EndDateTime { get; set; }
        public string ContactNameString { get; set; }
        public string ContactSysString { get; set; }
        public string ContactName { get; set; }
        public string ResourceNameString { get; set; }
        public string ResourceSysString { get; set; }
        public bool Happening { get; set; }
        public int? AutoReturnStatus { get; set; }
        public string AutoReturnStatus1 { get; set; }
        public string AutoReturnStatusColor { get; set; }
        public bool Recurrence { get; set; }
        public string AccountName { get; set; }
        public int? AccountSys { get; set; }
        public int? AddFutureStatus { get; set; }
        public int? FutureStatus { get; set; }
        public string FutureStatus1 { get; set; }
        public string FutureStatusColor { get; set; }
        public string FutureStatusMessage { get; set; }
        public string LocationName { get; set; }
        public int? LocationSys { get; set; }
        public bool AllDay { get; set; }
        public bool AutoAccept { get; set; }
        public bool EmailNote { get; set; }
        public bool ExcludeMe { get; set; }
        public bool MeOnly { get; set; }
        public string PrivateNote { get; set; }
        public DateTime? DailyEndTime { get; set; }
        public DateTime? DailyStartTime { get; set; }
        public DateTime? DailyOccursOnceTime { get; set; }
        public int? DailyFrequencyTypeSys { get; set; }
        public int? DailyOccursEvery { get; set; }
        public DateTime? DurationEndDate { get; set; }
        public DateTime? DurationStartDate { get; set; }
        public int? MonthlyDay { get; set; }
        public int? MonthlyFrequencyTypeSys { get; set; }
        public int? MonthlyWeekOrderSys { get; set; }
        public int? OccurrenceDurationInSeconds { get; set; }
        public int? RecurringTypeSys { get; set; }
        public int? RecursEveryPeriod { get; set; }
        public DateTime? RunOnceLaunchDateTime { get; set; }
        public string ScheduleDescription { get; set; }
        public string SelectedDayCode { get; set; }

        public string GenerateScheduleSummary()
        {
            if (!string.IsNullOrEmpty(ScheduleDescription)) return ScheduleDescription;
            return string.Format("{0:g} - {1:g}", StartDateTime, EndDateTime);
        }
    }
}
