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
        public void CombineBytes_ShiftsByBitsSoTheBytesOverlap()
        {
            var com = new DACom();

            // 0x01 | 0x02<<1 | 0x03<<2 | 0x04<<3 = 1 | 4 | 12 | 32 = 45
            Assert.Equal(45L, com.CombineBytes(0x01, 0x02, 0x03, 0x04));
        }
    }
}
