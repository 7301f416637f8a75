using Lifespan;
using Xunit;

namespace LifespanTests
{
    public class StartTests
    {
        [Fact]
        public void BlankIndicativeCostIsSavedAsTheNumberThePortfolioFormReads()
        {
            using (FormRdSAP2009_ALTAZO_IndicativeCosts form = new FormRdSAP2009_ALTAZO_IndicativeCosts())
            {
                System.Reflection.MethodInfo sqlNumber = typeof(FormRdSAP2009_ALTAZO_IndicativeCosts).GetMethod("SqlNumber", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                Assert.Equal("0", sqlNumber.Invoke(form, new object[] { "" }));
                Assert.Equal("250", sqlNumber.Invoke(form, new object[] { "250" }));
            }
        }
    }
}
