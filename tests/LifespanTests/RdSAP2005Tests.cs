using Lifespan;
using Xunit;

namespace LifespanTests
{
    public class RdSAP2005Tests
    {
        [Fact]
        public void HeatingRulesComeFromTheRdSAP983LibraryAndIgnoreCase()
        {
            Assert.True(SAP2005.IsCommunity("community scheme - CHP"));
            Assert.False(SAP2005.IsCommunity("Individual heating system"));
            Assert.True(SAP2005.IsFlat("Maisonette"));
            Assert.Equal("Electricity (7-hour on-peak)", SAP2005.GetSecondaryFuelType("Electricity (7-hour off-peak)", "Electricity"));
            Assert.Equal("Wood pellets (main heating)", SAP2005.GetPrimaryFuelType("Wood pellets"));
        }

        [Fact]
        public void IsValidNumberChecksCharactersZeroAndRange()
        {
            Assert.False(SAP2005General.IsValidNumber("0"));
            Assert.True(SAP2005General.IsValidNumber("0", true));
            Assert.False(SAP2005General.IsValidNumber("-3"));
            Assert.True(SAP2005General.IsValidNumber("0.5", "0.01", "0.99"));
            Assert.False(SAP2005General.IsValidNumber("1.5", "0.01", "0.99"));
        }
    }
}
