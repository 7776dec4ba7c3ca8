using System;
using System.Collections.Generic;
using System.Linq;

namespace Sytaria.IDCheck
{
    /// <summary>
    /// The public face the kiosk calls. Each input goes to the parser that reads it: the magnetic
    /// stripe to SytariaMagStripParser, the PDF417 barcode to Sytaria2DPDF417Parser and the 1D
    /// barcode to Sytaria1DParser. A field is read from the first parser, in that order, that
    /// parsed its input and filled the field.
    /// </summary>
    public class SytariaIDParser
    {
        private List<ISytariaIDParser> parsed = new List<ISytariaIDParser>();

        public bool ParseData(string magStripe, string barcode2D, string barcode1D)
        {
            var inputs = new[]
            {
                new KeyValuePair<ISytariaIDParser, string>(new SytariaMagStripParser(), magStripe),
                new KeyValuePair<ISytariaIDParser, string>(new Sytaria2DPDF417Parser(), barcode2D),
                new KeyValuePair<ISytariaIDParser, string>(new Sytaria1DParser(), barcode1D)
            };

            parsed = inputs.Where(i => !string.IsNullOrWhiteSpace(i.Value) && i.Key.ParseData(i.Value)).Select(i => i.Key).ToList();

            return parsed.Count > 0;
        }

        private T First<T>(Func<ISytariaIDParser, T> field)
        {
            return parsed.Select(field).FirstOrDefault(v => v != null && !(v is string s && s.Trim().Length == 0));
        }

        public string FirstNameLastName => First(p => p.FirstNameLastName) ?? string.Empty;
        public DateTime? DateOfBirth => First(p => p.DateOfBirth);
        public string EmployeeID => First(p => p.EmployeeID);
        public string Address1 => First(p => p.Address1);
        public string City => First(p => p.City);
        public string State => First(p => p.State);
        public string Zipcode => First(p => p.Zipcode);
    }
}
