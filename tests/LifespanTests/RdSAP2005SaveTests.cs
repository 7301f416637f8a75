using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Xunit;

namespace LifespanTests
{
    /// <summary>The RdSAP 2005 edit form's save and page menu, on the shipped database with the services stand-in
    /// answering the RdSAP 2005 service (set up as EnergyScreenMoreTests does, whose survey it reuses).</summary>
    public class RdSAP2005SaveTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public RdSAP2005SaveTests(ShippedDatabase database)
        {
            this.database = database;
            new EnergyScreenMoreTests(database);
        }

        // Save: the survey loaded into the edit form is rated by the service and the rating stored.
        [Fact]
        public void SurveySavedThroughTheFormIsRated()
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var form = new FormRdSAP2005_Modify())
            {
                int code = EnergyScreenMoreTests.Surveyed("E-SV", server);
                bool saved = false;
                form.LoadFormData(code, Utilities.EditMode.Update);
                EnergyScreenMoreTests.Answer(() => { form.ForceForm_ShownInBackground(); saved = form.SaveData(); }, "OK");
                Assert.Equal(new object[] { true, true }, new object[] { saved, EnergyScreenMoreTests.Rated(server, code) > 0 });
            }
        }
    }
}
