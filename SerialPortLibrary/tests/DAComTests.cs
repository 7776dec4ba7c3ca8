/*
 * Tests DACom's card-number reading and its byte joining. With two tracks, the expected number is
 * the digits of the second track after ';' and before '='. With one track, the leading letters are
 * dropped. Both results keep a trailing carriage return. CombineBytes puts its first argument in
 * the lowest byte: 0x39 + 0x30·256 = 12345.
 */
using SerialPortLibrary;
using Xunit;

namespace SerialPortLibrary.Tests
{
    public class DAComTests
    {
        [Fact]
        public void GetMagUserID_TwoTracks_TakesCardNumberFromSecondTrack()
        {
            var com = new DACom();
            string swipe = "%B4111222233334444^DOE/JOHN^2512101?\r;4111222233334444=25121010000?\r";

            Assert.Equal("4111222233334444\r", com.GetMagUserID(swipe));
        }

        [Fact]
        public void GetMagUserID_OneTrack_DropsLeadingLetters()
        {
            var com = new DACom();

            Assert.Equal("0012345\r", com.GetMagUserID("%B0012345^CARD?"));
        }

        [Fact]
        public void CombineBytes_JoinsWholeBytesFirstLowest()
        {
            var com = new DACom();

            Assert.Equal(12345L, com.CombineBytes(0x39, 0x30, 0x00, 0x00));
            Assert.Equal(0xFF030201L, com.CombineBytes(0x01, 0x02, 0x03, 0xFF));
        }
    }
}
