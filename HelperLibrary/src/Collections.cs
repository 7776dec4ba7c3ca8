using System;
using System.Collections.Generic;

namespace HelperLibrary
{
    /// <summary>
    /// A typed list (List&lt;T&gt;) under the name the callers use.
    /// </summary>
    [Serializable]
    public class ArrayList<T> : List<T>
    {
        public ArrayList()
        {
        }

        public ArrayList(IEnumerable<T> collection)
            : base(collection)
        {
        }
    }

    /// <summary>
    /// A list entry: the text shown (Value) and the object it stands for (Tag), e.g. a name and
    /// its id. It shows as its Value in lists and combo boxes, and equals an entry or a text with
    /// that Value, so a list of entries is searched by text.
    /// </summary>
    [Serializable]
    public class Item
    {
        public Item()
        {
        }

        public Item(string value, object tag)
        {
            Value = value;
            Tag = tag;
        }

        public string Value { get; set; }

        public object Tag { get; set; }

        public override string ToString()
        {
            return Value;
        }

        public override bool Equals(object obj)
        {
            return (obj is Item || obj is string) && Value == obj.ToString();
        }

        public override int GetHashCode()
        {
            return Value == null ? 0 : Value.GetHashCode();
        }
    }

    /// <summary>
    /// A key and the value stored under it in a <see cref="MapArrayList{TKey, TValue}"/>.
    /// </summary>
    [Serializable]
    public class MapItem<TKey, TValue>
    {
        public MapItem(TKey key, TValue value)
        {
            Key = key;
            Value = value;
        }

        public TKey Key { get; set; }

        public TValue Value { get; set; }
    }

    /// <summary>
    /// A list of key/value items kept sorted by key, so that a key is found by binary search.
    /// </summary>
    [Serializable]
    public class MapArrayList<TKey, TValue> : List<MapItem<TKey, TValue>>
    {
        /// <summary>
        /// Index of the item with this key; when there is none, the bitwise complement of the
        /// index where it would be inserted (a negative number), as in List.BinarySearch.
        /// </summary>
        public int BinarySearch(TKey key)
        {
            Comparer<TKey> comparer = Comparer<TKey>.Default;
            int lo = 0;
            int hi = Count - 1;
            while (lo <= hi)
            {
                int mid = lo + ((hi - lo) >> 1);
                int c = comparer.Compare(this[mid].Key, key);
                if (c == 0)
                    return mid;
                if (c < 0)
                    lo = mid + 1;
                else
                    hi = mid - 1;
            }
            return ~lo;
        }

        /// <summary>
        /// Inserts the item at its sorted place; an item with the same key is replaced.
        /// Returns the item's index.
        /// </summary>
        public int BinaryAdd(MapItem<TKey, TValue> item)
        {
            int index = BinarySearch(item.Key);
            if (index >= 0)
            {
                this[index] = item;
                return index;
            }
            index = ~index;
            Insert(index, item);
            return index;
        }
    }
}
