/*
 * Tests HelperFunctions' conversion between server and client time, and how its object overload
 * handles values that are not dates.
 */
using System;
using HelperLibrary;
using Xunit;

namespace HelperLibrary.Tests
{
    public class HelperFunctionsTests
    {
        [Fact]
        public void DateOffset_MovesServerTimeToClientTimeAndBack()
        {
            // The offsets are static and shared, so the test sets both before converting. Client
            // minus server here is seven hours.
            HelperFunctions.ClientTimeZoneOffset = TimeSpan.FromHours(2);
            HelperFunctions.ServerTimeZoneOffset = TimeSpan.FromHours(-5);
            var server = new DateTime(2026, 3, 1, 10, 0, 0);

            // With false the value moves from server time to client time, so 10:00 plus seven
            // hours gives 17:00. With true it moves back.
            DateTime client = HelperFunctions.DateOffset(server, false);
            Assert.Equal(new DateTime(2026, 3, 1, 17, 0, 0), client);
            Assert.Equal(server, HelperFunctions.DateOffset(client, true));
        }

        [Fact]
        public void DateOffsetObj_TextThatIsNoDate_GivesEmptyText()
        {
            // Text that doesn't parse as a date comes back as empty text rather than throwing.
            // DBNull passes through unchanged.
            Assert.Equal("", HelperFunctions.DateOffsetObj("not a date at all", false));
            Assert.Equal(DBNull.Value, HelperFunctions.DateOffsetObj(DBNull.Value, false));
        }
    }
}
