// Stands in for the maker's data-access library DAEIOBoard (not in the repository): the small types its callers
// use beside DABoard (cache results, the image upload bundle) and the one mapper from result columns to properties.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using DAEIOBoard.BasicData;

namespace DAEIOBoard
{
    public class CacheOperationResult
    {
        public bool Success { get; set; }
        public Exception Error { get; set; }
        public List<string> Lines { get; set; } = new List<string>();
        public DataSet Data { get; set; }
    }

    /// <summary>
    /// Result rows onto objects through the kiosk's one mapper (HelperLibrary.DataSetEx.ToList: each column fills the
    /// property of the same name); and stored texts to the type a caller asks for.
    /// </summary>
    public static class DataMapper
    {
        public static List<T> ToList<T>(DataSet ds) where T : new() => HelperLibrary.DataSetEx.ToList<T>(ds);

        public static List<T> ToList<T>(DataTable table) where T : new()
        {
            if (table == null) return new List<T>();
            var ds = new DataSet();
            ds.Tables.Add(table.Copy());
            return HelperLibrary.DataSetEx.ToList<T>(ds);
        }

        public static T ConvertTo<T>(object value, T defaultValue)
        {
            if (value == null || value is DBNull) return defaultValue;
            try { return (T)ConvertTo(value, typeof(T)); }
            catch (FormatException) { return defaultValue; }
            catch (InvalidCastException) { return defaultValue; }
        }

        public static object ConvertTo(object value, Type type)
        {
            var target = Nullable.GetUnderlyingType(type) ?? type;
            if (value == null || value is DBNull)
                return type.IsValueType && Nullable.GetUnderlyingType(type) == null ? Activator.CreateInstance(type) : null;
            if (target.IsInstanceOfType(value)) return value;
            if (target.IsEnum)
                return Enum.ToObject(target, value is string es ? (int.TryParse(es, out var ei) ? ei : (int)Enum.Parse(target, es, true)) : Convert.ToInt32(value));
            if (target == typeof(bool) && value is string bs)
                return bs == "1" || bs.Equals("true", StringComparison.OrdinalIgnoreCase);
            if (target == typeof(DateTime) && value is string ds)
                return DateTime.Parse(ds, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind);
            if (target == typeof(System.Drawing.Color) && value is string cs) return System.Drawing.ColorTranslator.FromHtml(cs);
            if (target == typeof(TimeSpan)) return TimeSpan.Parse(Convert.ToString(value, CultureInfo.InvariantCulture));
            if (target == typeof(string)) return Convert.ToString(value, CultureInfo.InvariantCulture);
            if (target == typeof(byte[]) && value is string b64) return Convert.FromBase64String(b64);
            if (!(value is IConvertible)) return type.IsValueType ? Activator.CreateInstance(type) : null;
            return Convert.ChangeType(value, target, CultureInfo.InvariantCulture);
        }
    }
}

namespace DAEIOBoard.BasicData
{
    public class UploadImageData
    {
        public UploadImageData(Dictionary<int, BDImage> previousImageList, Dictionary<int, BDImage> preparedImageList, EventArgs eventArgs, int contactSys, int userSys, int? guestLogSys)
        {
            PreviousImageList = previousImageList;
            PreparedImageList = preparedImageList;
            EventArgs = eventArgs;
            ContactSys = contactSys;
            UserSys = userSys;
            GuestLogSys = guestLogSys;
        }

        public Dictionary<int, BDImage> PreviousImageList { get; set; }
        public Dictionary<int, BDImage> PreparedImageList { get; set; }
        public EventArgs EventArgs { get; set; }
        public int ContactSys { get; set; }
        public int UserSys { get; set; }
        public int? GuestLogSys { get; set; }

        public override string ToString()
        {
            return string.Format("ContactSys={0}, UserSys={1}, GuestLogSys={2}, Previous={3}, Prepared={4}", ContactSys, UserSys, GuestLogSys,
                PreviousImageList?.Count ?? 0, PreparedImageList?.Count ?? 0);
        }
    }
}
