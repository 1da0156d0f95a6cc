using CalsaDex.Utils.Security;
using Xunit;

namespace Dratalia.Utils.Encryption.Tests
{
    public class PasswordValidatorTests
    {
        [Fact]
        public void ListedPasswordsAreCompromisedOthersAreNot()
        {
            // First and last lines of the ordinally sorted list: the scan stops at the first greater line.
            Assert.True(PasswordValidator.IsPasswordCompromised("0000"));
            Assert.True(PasswordValidator.IsPasswordCompromised("P@ssw0rd"));
            Assert.True(PasswordValidator.IsPasswordCompromised("zxcvbnm"));
            Assert.False(PasswordValidator.IsPasswordCompromised("Tr0ub4dor&3-Staple"));
        }
    }
}
