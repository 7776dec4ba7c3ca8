using System.Collections.Generic;

namespace HelperLibrary
{
    public static class DictionaryEx
    {
        /// <summary>
        /// Stores the value under the key, adding the key or replacing the value it had.
        /// </summary>
        public static void AddOrUpdate<TKey, TValue>(this IDictionary<TKey, TValue> dictionary, TKey key, TValue value)
        {
            dictionary[key] = value;
        }

        /// <summary>
        /// Removes the key if it is there; true when something was removed.
        /// </summary>
        public static bool RemoveIfExist<TKey, TValue>(this IDictionary<TKey, TValue> dictionary, TKey key)
        {
            return dictionary.ContainsKey(key) && dictionary.Remove(key);
        }
    }
}
