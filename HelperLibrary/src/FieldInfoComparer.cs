using System;
using System.Collections;
using System.Collections.Generic;
using System.Reflection;

namespace HelperLibrary
{
    /// <summary>
    /// Orders fields by name (ordinal, letter case ignored), e.g. for Array.Sort of GetFields().
    /// </summary>
    public class FieldInfoComparer : IComparer<FieldInfo>, IComparer
    {
        public int Compare(FieldInfo x, FieldInfo y)
        {
            return StringComparer.OrdinalIgnoreCase.Compare(x == null ? null : x.Name, y == null ? null : y.Name);
        }

        int IComparer.Compare(object x, object y)
        {
            return Compare(x as FieldInfo, y as FieldInfo);
        }
    }
}
