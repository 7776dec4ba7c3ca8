// Stand-in for the full-page document reader SDK (MMM.Readers), which can't be had: the data a
// read gives (codeline / MRZ and AAMVA licence data), written from what KioskGemalto calls. The
// reader parses the document text a test or a try hands it (see Reader.PlaceDocument).
using System;
using System.Collections.Generic;
using System.Linq;

namespace MMM.Readers
{
    public enum ErrorCode
    {
        EC_OK = 0,
        EC_FAIL = 1,
        EC_TIMEOUT = 2
    }

    /// <summary>A date as the document holds it; an MRZ year has two digits.</summary>
    public struct DateData
    {
        public int Day;
        public int Month;
        public int Year;
    }

    /// <summary>The machine-readable zone (ICAO 9303, TD1/TD2/TD3) read from a document.</summary>
    public class CodelineData
    {
        public string Data;
        public string DocType;
        public string Surname;
        public string Forename;
        public string Forenames;
        public DateData DateOfBirth;
        public int CheckDigitDataListCount;
        public bool MrzOnRearSide;

        private static readonly int[] Weights = { 7, 3, 1 };

        /// <summary>Reads an MRZ (lines separated by line breaks); null when it is none.</summary>
        public static CodelineData Parse(string codeline, bool onRearSide)
        {
            string[] lines = (codeline ?? "").Split(new[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries).Select(l => l.Trim()).ToArray();
            string names, numbers;
            int dobAt;
            if (lines.Length == 2 && lines[0].Length == 44 && lines[1].Length == 44)
            {
                // TD3 (passport): names on line 1 from 5; birth date on line 2 at 13.
                names = lines[0].Substring(5); numbers = lines[1]; dobAt = 13;
            }
            else if (lines.Length == 2 && lines[0].Length == 36 && lines[1].Length == 36)
            {
                names = lines[0].Substring(5); numbers = lines[1]; dobAt = 13;
            }
            else if (lines.Length == 3 && lines.All(l => l.Length == 30))
            {
                // TD1 (ID card): birth date on line 2 at 0, names on line 3.
                names = lines[2]; numbers = lines[1]; dobAt = 0;
            }
            else
                return null;

            var data = new CodelineData { Data = string.Join("\n", lines), MrzOnRearSide = onRearSide };
            switch (lines[0][0])
            {
                case 'P': data.DocType = "Passport"; break;
                case 'D': data.DocType = "Driving Licence"; break;
                case 'V': data.DocType = "Visa"; break;
                default: data.DocType = "ID Card"; break;
            }

            string[] parts = names.Split(new[] { "<<" }, 2, StringSplitOptions.None);
            data.Surname = parts[0].Replace('<', ' ').Trim();
            data.Forenames = parts.Length > 1 ? parts[1].Replace('<', ' ').Trim() : "";
            data.Forename = data.Forenames.Split(' ')[0];

            string dob = numbers.Substring(dobAt, 6);
            if (int.TryParse(dob, out _))
                data.DateOfBirth = new DateData { Year = int.Parse(dob.Substring(0, 2)), Month = int.Parse(dob.Substring(2, 2)), Day = int.Parse(dob.Substring(4, 2)) };

            // Counts the check digits that hold: document number, birth date and expiry.
            var checks = dobAt == 0
                ? new[] { Tuple.Create(lines[0], 5, 9), Tuple.Create(numbers, 0, 6), Tuple.Create(numbers, 8, 6) }
                : new[] { Tuple.Create(numbers, 0, 9), Tuple.Create(numbers, 13, 6), Tuple.Create(numbers, 21, 6) };
            data.CheckDigitDataListCount = checks.Count(c => c.Item1.Length > c.Item2 + c.Item3 && CheckDigit(c.Item1.Substring(c.Item2, c.Item3)) == c.Item1[c.Item2 + c.Item3]);
            return data;
        }

        public static char CheckDigit(string field)
        {
            int sum = 0;
            for (int i = 0; i < field.Length; i++)
            {
                char c = field[i];
                int value = char.IsDigit(c) ? c - '0' : char.IsLetter(c) ? char.ToUpperInvariant(c) - 'A' + 10 : 0;
                sum += value * Weights[i % 3];
            }
            return (char)('0' + sum % 10);
        }
    }

    /// <summary>The fields of an AAMVA driving licence barcode.</summary>
    public class AAMVAParsedData
    {
        public string Forename;
        public string Surname;
        public string FullName;
        public string AddressStreet;
        public string AddressCity;
        public string AddressState;
        public string AddressPostalCode;
        public string LicenceNumber;
        public DateData DateOfBirth;
        public DateData ExpiryDate;
    }

    public class AAMVAData
    {
        public string Data;
        public AAMVAParsedData Parsed;

        /// <summary>
        /// Reads an AAMVA PDF417 text ("@", header "ANSI ", subfile list, then "DL"/"ID" subfiles of
        /// three-letter elements ending in line feeds); null when it is none.
        /// </summary>
        public static AAMVAData Parse(string barcode)
        {
            if (barcode == null || !barcode.StartsWith("@"))
                return null;
            int ansi = barcode.IndexOf("ANSI ", StringComparison.Ordinal);
            if (ansi < 0 || barcode.Length < ansi + 21 + 10)
                return null;
            int header = ansi + 5 + 6 + 2 + 2;
            if (!int.TryParse(barcode.Substring(header, 2), out int entries))
                return null;

            var elements = new Dictionary<string, string>();
            for (int i = 0; i < entries && header + 2 + i * 10 + 10 <= barcode.Length; i++)
            {
                string entry = barcode.Substring(header + 2 + i * 10, 10);
                string type = entry.Substring(0, 2);
                if ((type != "DL" && type != "ID") || !int.TryParse(entry.Substring(2, 4), out int offset) || offset + 2 > barcode.Length)
                    continue;
                int.TryParse(entry.Substring(6, 4), out int length);
                string subfile = barcode.Substring(offset + 2, Math.Max(0, Math.Min(length - 2, barcode.Length - offset - 2)));
                foreach (string line in subfile.Split(new[] { '\n', '\r' }, StringSplitOptions.RemoveEmptyEntries))
                    if (line.Length > 3 && !elements.ContainsKey(line.Substring(0, 3)))
                        elements[line.Substring(0, 3)] = line.Substring(3).Trim();
            }
            if (elements.Count == 0)
                return null;

            string Get(params string[] ids) => ids.Select(id => elements.TryGetValue(id, out string v) ? v : null).FirstOrDefault(v => !string.IsNullOrEmpty(v));
            var parsed = new AAMVAParsedData
            {
                Forename = Get("DAC", "DCT"),
                Surname = Get("DCS", "DAB"),
                AddressStreet = Get("DAG"),
                AddressCity = Get("DAI"),
                AddressState = Get("DAJ"),
                AddressPostalCode = Get("DAK"),
                LicenceNumber = Get("DAQ"),
                DateOfBirth = ParseDate(Get("DBB")),
                ExpiryDate = ParseDate(Get("DBA"))
            };
            parsed.FullName = string.Join(" ", new[] { parsed.Forename, Get("DAD"), parsed.Surname }.Where(n => !string.IsNullOrEmpty(n)));
            return new AAMVAData { Data = barcode, Parsed = parsed };
        }

        /// <summary>MMDDCCYY (United States) or CCYYMMDD (Canada).</summary>
        private static DateData ParseDate(string date)
        {
            if (date == null || date.Length != 8 || !int.TryParse(date, out _))
                return new DateData();
            if (int.Parse(date.Substring(0, 2)) > 12)
                return new DateData { Year = int.Parse(date.Substring(0, 4)), Month = int.Parse(date.Substring(4, 2)), Day = int.Parse(date.Substring(6, 2)) };
            return new DateData { Month = int.Parse(date.Substring(0, 2)), Day = int.Parse(date.Substring(2, 2)), Year = int.Parse(date.Substring(4, 4)) };
        }
    }
}
