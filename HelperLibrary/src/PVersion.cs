/*
 * Reads dotted version text into four integer parts and orders versions part by part, Major first.
 * Equals, the hash and the six operators all rest on CompareTo, so versions that compare equal are
 * also Equal and hash alike. The operators go through a static helper so that either side may be
 * null.
 */
using System;

namespace HelperLibrary
{
    /// <summary>
    /// A version number read from text such as "6.2.15". Missing or unreadable parts count as 0,
    /// so "6.2" equals "6.2.0" and text that is no version gives 0.0.0.0.
    /// </summary>
    public class PVersion : IComparable<PVersion>
    {
        public PVersion(string version)
        {
            // Every part starts at 0 and is only overwritten by a piece that parses, so "6.x.3"
            // gives 6.0.3.0.
            int[] parts = new int[4];
            if (!string.IsNullOrEmpty(version))
            {
                string[] pieces = version.Trim().Split('.');
                for (int i = 0; i < pieces.Length && i < 4; i++)
                    int.TryParse(pieces[i].Trim(), out parts[i]);
            }
            Major = parts[0];
            Minor = parts[1];
            Build = parts[2];
            Revision = parts[3];
        }

        public int Major { get; private set; }
        public int Minor { get; private set; }
        public int Build { get; private set; }
        public int Revision { get; private set; }

        public int CompareTo(PVersion other)
        {
            // A null other sorts below any version.
            if ((object)other == null)
                return 1;
            int c = Major.CompareTo(other.Major);
            if (c == 0) c = Minor.CompareTo(other.Minor);
            if (c == 0) c = Build.CompareTo(other.Build);
            if (c == 0) c = Revision.CompareTo(other.Revision);
            return c;
        }

        public override bool Equals(object obj)
        {
            PVersion other = obj as PVersion;
            return (object)other != null && CompareTo(other) == 0;
        }

        public override int GetHashCode()
        {
            // Mixes the four parts with the multiplier 397, so versions that differ in one part
            // usually hash differently, while equal versions always hash alike.
            return ((Major * 397 ^ Minor) * 397 ^ Build) * 397 ^ Revision;
        }

        public override string ToString()
        {
            return string.Format("{0}.{1}.{2}.{3}", Major, Minor, Build, Revision);
        }

        private static int Compare(PVersion a, PVersion b)
        {
            // Two nulls are equal and null is below any version; a non-null a against a null b
            // reaches CompareTo, which gives 1.
            if ((object)a == null)
                return (object)b == null ? 0 : -1;
            return a.CompareTo(b);
        }

        public static bool operator <(PVersion a, PVersion b) { return Compare(a, b) < 0; }
        public static bool operator >(PVersion a, PVersion b) { return Compare(a, b) > 0; }
        public static bool operator <=(PVersion a, PVersion b) { return Compare(a, b) <= 0; }
        public static bool operator >=(PVersion a, PVersion b) { return Compare(a, b) >= 0; }
        public static bool operator ==(PVersion a, PVersion b) { return Compare(a, b) == 0; }
        public static bool operator !=(PVersion a, PVersion b) { return Compare(a, b) != 0; }
    }
}
