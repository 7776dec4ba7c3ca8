using System;

namespace HelperLibrary
{
    /// <summary>
    /// Event data that carries one value of any type in <see cref="Tag"/>.
    /// </summary>
    public class EventArgs<T> : EventArgs
    {
        public EventArgs(T tag)
        {
            Tag = tag;
        }

        /// <summary>
        /// The value the event reports.
        /// </summary>
        public T Tag { get; set; }

        /// <summary>
        /// Shorthand for new EventArgs&lt;T&gt;(tag), letting the compiler infer T.
        /// </summary>
        public static EventArgs<T> Create(T tag)
        {
            return new EventArgs<T>(tag);
        }
    }

    /// <summary>
    /// Event data that carries two values, in <see cref="Tag"/> and <see cref="Tag2"/>.
    /// </summary>
    public class EventArgs<T1, T2> : EventArgs
    {
        public EventArgs(T1 tag, T2 tag2)
        {
            Tag = tag;
            Tag2 = tag2;
        }

        public T1 Tag { get; set; }

        public T2 Tag2 { get; set; }
    }
}
