/*
 * Tests SytariaIDParser, which sends each input that is not blank to its own parser. Each field
 * comes from the first successful parser that has a value for it. The tests cover a magnetic
 * stripe, a PDF417 licence and a 1D barcode, and inputs that none of the parsers can read.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using Sytaria.IDCheck;
using Xunit;

namespace SytariaIDCheck.Tests
{
    public class SytariaIDParserTests
    {
        [Fact]
        public void MagStripe_Tracks1And2_GiveNameDatesAndAddress()
        {
            var parser = new SytariaIDParser();

            // In track 1, the state CA comes before the city and the name is written
            // LAST$FIRST$MIDDLE. In track 2, after '=', the expiry 2512 is followed by the birth
            // date 19800115.
            Assert.True(parser.ParseData("%CAANYTOWN^DOE$JOHN$Q^123 MAIN ST^?;6360141234567=251219800115=?", "", ""));
            Assert.Equal("JOHN DOE", parser.FirstNameLastName);
            Assert.Equal(new DateTime(1980, 1, 15), parser.DateOfBirth);
            Assert.Equal("123 MAIN ST", parser.Address1);
            Assert.Equal("ANYTOWN", parser.City);
            Assert.Equal("CA", parser.State);

            // A bank card: track 1's expiry, with its day, stands; track 2's short one is not read.
            Assert.True(parser.ParseData("%B4111111111111111^DOE/JOHN^251215?\r;4111111111111111=25?", "", ""));
            // ExpirationDate is not exposed by SytariaIDParser, so the test reads the private
            // parsed list; index 0 is the magnetic-stripe parser, the only input given.
            var bankCard = ((List<ISytariaIDParser>)typeof(SytariaIDParser).GetField("parsed", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(parser))[0];
            Assert.Equal(new DateTime(2025, 12, 15), bankCard.ExpirationDate);
            // Only FirstNameLastName falls back to empty; other fields are null when no parser has
            // them. This also shows that the second ParseData replaced the earlier results.
            Assert.Null(parser.State);
        }

        [Fact]
        public void MagStripe_Track2Only_GivesBirthDate()
        {
            var parser = new SytariaIDParser();

            // Null inputs are skipped by the blank check, so they never reach their parsers.
            Assert.True(parser.ParseData(";6360141234567=251219800115=?", null, null));
            Assert.Equal(new DateTime(1980, 1, 15), parser.DateOfBirth);
        }

        [Fact]
        public void Pdf417_AamvaLicence_GivesNameBirthDateLicenceAndAddress()
        {
            // DAQ gives the licence number read as EmployeeID, DCS and DAC give the family and
            // first names, and DBB gives the birth date as month, day and year. The trailing
            // spaces of DAK are not in the expected zip code.
            string pdf417 = "@\n\u001e\rANSI 636014080102DL00410288ZC03290015DLDAQD1234562\nDCSDOE\nDDEN\nDACJANE\nDDFN\nDADMARIE\nDDGN\nDCAC\nDCBNONE\nDCDNONE\n" +
                            "DBD01012020\nDBB07041985\nDBA07042028\nDBC2\nDAU065 IN\nDAYBRO\nDAG456 OAK AVE\nDAISPRINGFIELD\nDAJIL\nDAK627010000  \nDCGUSA\nDDK1\rZCZCAGRN\r";
            var parser = new SytariaIDParser();

            Assert.True(parser.ParseData(null, pdf417, null));
            Assert.Equal("JANE DOE", parser.FirstNameLastName);
            Assert.Equal(new DateTime(1985, 7, 4), parser.DateOfBirth);
            Assert.Equal("D1234562", parser.EmployeeID);
            Assert.Equal("456 OAK AVE", parser.Address1);
            Assert.Equal("SPRINGFIELD", parser.City);
            Assert.Equal("IL", parser.State);
            Assert.Equal("627010000", parser.Zipcode);
        }

        [Fact]
        public void Barcode1D_GivesBirthDate()
        {
            var parser = new SytariaIDParser();

            Assert.True(parser.ParseData(null, null, "D123456219850704280700"));
            Assert.Equal(new DateTime(1985, 7, 4), parser.DateOfBirth);

            // Born on the 31st, expiring in June, a month of 30 days.
            Assert.True(parser.ParseData(null, null, "D123456219850731280600"));
            Assert.Equal(new DateTime(1985, 7, 31), parser.DateOfBirth);
        }

        [Fact]
        public void InputNoParserReads_ReturnsFalse()
        {
            var parser = new SytariaIDParser();

            // The empty string is skipped as blank, and the other two inputs are refused by their
            // parsers, so the parsed list is empty.
            Assert.False(parser.ParseData("", "NOT AN ID CARD", "SHORT"));
            // The ?? fallback gives "" rather than null when no parser has a name.
            Assert.Equal("", parser.FirstNameLastName);
        }
    }
}
