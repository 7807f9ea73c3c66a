/*
 * Checks that Authentication.hash gives a fixed Base64 string for a password and an empty string
 * for empty input.
 */
using RCP;
using Xunit;

namespace Wpf.Tests
{
    public class AuthenticationTests
    {
        [Fact]
        public void HashesAndComparesPassword()
        {
            var authentication = new Authentication(null);

            Assert.Equal("X04CY1muQyGdumbhnZBRoM==", authentication.hash("password")); // MD5, Base64
            Assert.Equal("", authentication.hash(""));
        }
    }
}
