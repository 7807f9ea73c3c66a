using System;
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class TokenTests
    {
        [Fact]
        public void RfidTextBytesAndNumberAgreeWithDatabaseStorage()
        {
            var token = new Token("0A1B2C3D4E", 0, "");

            Assert.Equal(new byte[] { 0x0A, 0x1B, 0x2C, 0x3D, 0x4E }, token.RFID);
            Assert.Equal("0A1B2C3D4E", token.RFIDstring);
            ulong stored = token.returnrfidint(token.RFID);
            Assert.Equal(0x4E3D2C1B0AUL, stored);
            // DatabaseControl reads a card back with BitConverter.GetBytes and Array.Resize to 5.
            byte[] readback = BitConverter.GetBytes(stored);
            Array.Resize(ref readback, 5);
            Assert.Equal(token.RFID, readback);
        }

        [Theory]
        [InlineData("0A1B2C3D4G")]
        [InlineData("0A1B2C3D4")]
        [InlineData("0A 1B2C3D4")]
        public void StringToByteArrayRefusesBadInput(string text)
        {
            Assert.Throws<FormatException>(() => new Token().StringToByteArray(text));
        }
    }
}
