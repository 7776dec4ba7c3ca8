using System;
using System.Collections.Generic;
using System.Data;
using System.Reflection;

namespace HelperLibrary
{
    public static class DataSetEx
    {
        /// <summary>
        /// One new T for each row of the first table; each column fills the public property or field
        /// of T with the same name (letter case ignored unless ignoreCase is false). Columns without
        /// a member are skipped,
        /// DBNull leaves the member at its default, and values are converted to the member's type.
        /// A null data set or one without tables gives an empty list.
        /// </summary>
        public static List<T> ToList<T>(this DataSet ds, bool ignoreCase = true) where T : new()
        {
            List<T> list = new List<T>();
            if (ds == null || ds.Tables.Count == 0)
                return list;

            DataTable table = ds.Tables[0];
            Type type = typeof(T);
            BindingFlags flags = BindingFlags.Public | BindingFlags.Instance | (ignoreCase ? BindingFlags.IgnoreCase : BindingFlags.Default);

            foreach (DataRow row in table.Rows)
            {
                T item = new T();
                foreach (DataColumn column in table.Columns)
                {
                    object value = row[column];
                    if (value == DBNull.Value)
                        continue;

                    PropertyInfo property = type.GetProperty(column.ColumnName, flags);
                    if (property != null && property.CanWrite)
                    {
                        property.SetValue(item, ConvertTo(value, property.PropertyType), null);
                        continue;
                    }
                    FieldInfo field = type.GetField(column.ColumnName, flags);
                    if (field != null && !field.IsInitOnly)
                        field.SetValue(item, ConvertTo(value, field.FieldType));
                }
                list.Add(item);
            }
            return list;
        }

        private static object ConvertTo(object value, Type target)
        {
            Type t = Nullable.GetUnderlyingType(target) ?? target;
            if (t.IsInstanceOfType(value))
                return value;
            if (t.IsEnum)
                return Enum.ToObject(t, Convert.ChangeType(value, Enum.GetUnderlyingType(t)));
            if (t == typeof(Guid))
                return new Guid(value.ToString());
            return Convert.ChangeType(value, t);
        }
    }
}
