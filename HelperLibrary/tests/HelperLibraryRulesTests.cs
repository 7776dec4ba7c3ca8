/*
 * Tests three HelperLibrary pieces. The first fills typed objects from a DataSet's rows by column
 * name. The second turns bytes into hex text and back. The third checks the text AdvMessageBox
 * builds from an exception and its inner exception.
 */
using System;
using System.Data;
using HelperLibrary;
using Xunit;

namespace HelperLibrary.Tests
{
    public class HelperLibraryRulesTests
    {
        /// <summary>
        /// The target mixes plain properties, a nullable property and a public field, so the
        /// mapping is checked for both properties and fields.
        /// </summary>
        public class Person
        {
            public int UserSys { get; set; }
            public string FirstName { get; set; }
            public DateTime? BirthDate { get; set; }
            public string Company;
        }

        [Fact]
        public void DataSetToList_FillsMembersByColumnName()
        {
            var table = new DataTable();
            // The lower-case name and the long type check that matching ignores case and converts
            // the value to the int member. NotAMember has no matching member and must be skipped
            // without error.
            table.Columns.Add("usersys", typeof(long));
            table.Columns.Add("FirstName", typeof(string));
            table.Columns.Add("BirthDate", typeof(DateTime));
            table.Columns.Add("Company", typeof(string));
            table.Columns.Add("NotAMember", typeof(string));
            table.Rows.Add(7L, "Ada", new DateTime(1990, 5, 1), "Acme", "x");
            // The second row's DBNull values must come back as null members rather than throw.
            table.Rows.Add(8L, DBNull.Value, DBNull.Value, DBNull.Value, "y");
            var ds = new DataSet();
            ds.Tables.Add(table);

            var people = ds.ToList<Person>();

            Assert.Equal(2, people.Count);
            Assert.Equal(7, people[0].UserSys);
            Assert.Equal("Ada", people[0].FirstName);
            Assert.Equal(new DateTime(1990, 5, 1), people[0].BirthDate);
            Assert.Equal("Acme", people[0].Company);
            Assert.Null(people[1].FirstName);
            Assert.Null(people[1].BirthDate);
        }

        [Fact]
        public void Hex_EncodeThenDecode_GivesTheSameBytes()
        {
            // Includes zero and the high byte, so the check covers leading zeros being kept in the
            // upper-case, two-digits-per-byte output.
            var bytes = new byte[] { 0x00, 0x0D, 0x0A, 0x7F, 0xFF };

            string hex = Hex.EncodeHexString(bytes);

            Assert.Equal("000D0A7FFF", hex);
            Assert.Equal(bytes, Hex.DecodeHexString(hex));
        }

        [Fact]
        public void Hex_DecodeOddLength_Throws()
        {
            // Three hex digits can't form whole bytes, so decoding refuses them.
            Assert.Throws<FormatException>(() => Hex.DecodeHexString("0D0"));
        }

        [Fact]
        public void PrintExceptionRec_HoldsTheInnerException()
        {
            Exception inner;
            try
            {
                throw new InvalidOperationException("port COM3 is busy");
            }
            catch (Exception ex)
            {
                inner = ex;
            }
            var outer = new Exception("Error Opening Com Port", inner);

            // The text must hold the outer message, the inner exception's type and message, and a
            // stack frame naming this test. That shows the inner exception and its stack trace are
            // written out.
            string text = AdvMessageBox.PrintExceptionRec(outer);

            Assert.Contains("Error Opening Com Port", text);
            Assert.Contains("System.InvalidOperationException: port COM3 is busy", text);
            Assert.Contains(nameof(PrintExceptionRec_HoldsTheInnerException), text);
        }
    }
}
