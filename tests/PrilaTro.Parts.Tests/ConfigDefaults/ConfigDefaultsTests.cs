/*
 * Checks how GetDefaults chooses a defaults table from a board name in upper or lower case, gives
 * null for a name it does not know, and hands each call its own copy, so editing a value or
 * removing a key changes no later result.
 */
using Xunit;

namespace PrilaTro.Parts.Tests.ConfigDefaults
{
    using ConfigDefaultsReader;

    public class ConfigDefaultsTests
    {
        [Fact]
        public void GetDefaultsPicksTheTableByBoardName()
        {
            Assert.Equal(ConfigDefaults.Getconfig_defaults_gbl2xxx(), ConfigDefaults.GetDefaults("GBL2660"));
            Assert.Equal(ConfigDefaults.Getconfig_defaults_mdc2xxx(), ConfigDefaults.GetDefaults("mdc2230"));
            // RGDC1 is tried before GDC1, so its name does not give the gdc1xxx table.
            Assert.Equal(ConfigDefaults.Getconfig_defaults(), ConfigDefaults.GetDefaults("RGDC1460"));
            Assert.Null(ConfigDefaults.GetDefaults("XYZ1000"));
        }

        [Fact]
        public void ACallersChangeDoesNotReachTheNextCall()
        {
            var first = ConfigDefaults.GetDefaults("GBL2660");
            first["BKD"][0] = 1;
            first.Remove("RWD");

            var second = ConfigDefaults.GetDefaults("GBL2660");
            Assert.Equal(250, second["BKD"][0]);
            Assert.Equal(1000, second["RWD"][0]);
        }
    }
}
