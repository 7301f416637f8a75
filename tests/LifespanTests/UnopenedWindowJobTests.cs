using System;
using System.Linq;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ShellJobTests;

namespace LifespanTests
{
    /// <summary>The jobs of windows that nothing in the program opens, each run as a caller would run it: the form built, its OK pressed.</summary>
    public class UnopenedWindowJobTests : IClassFixture<ShippedDatabase>
    {
        readonly SQLServer server;

        public UnopenedWindowJobTests(ShippedDatabase database) { server = LogOn(database); }

        // Ecohomes batch edit: a ticked credit gives the selected properties' assessments its available figure, with history.
        [Fact]
        public void EcohomesBatchEditSetsTheCreditOnTheSelectedProperties()
        {
            int first = Property(server, "EB-1"), second = Property(server, "EB-2");
            foreach (int code in new[] { first, second })
                new EcohomesDao().CreateEcohomes(new Ecohomes { PropertyCode = code, SiteReference = "", HouseType = "", AgeBand = "" }, server);
            PropertyList(server, new[] { first, second }, first, second);
            int updated = 0;
            using (var form = new FormEcohomes_Edit())
            {
                var dialogs = Answering("OK", () =>
                {
                    form.LoadFormData(FormEcohomes_Edit.InputType.CheckBox, first, "Wat1a", "Toilet flush", false);
                    form.UpdateParentControl += code => updated = code;
                    form.Show();
                    Field<CheckBox>(form, "checkBox1").Checked = true;
                    Field<RadioButton>(form, "ApplyToSelected").Checked = true;
                    Field<Button>(form, "buttonOk").PerformClick();
                    // The worker thread saves each row, then closes the progress window and the form.
                    BusinessMoreJobTests.Wait(() => !form.Visible);
                });
                short credits = new EcohomesBusObj().GetAvailableCredits("Wat1a");
                Assert.Equal(new object[] { "", first, credits, credits, 2 }, new object[] { string.Join("\n", dialogs), updated,
                    new EcohomesDao().SelectEcohomes(first, server).Wat1a, new EcohomesDao().SelectEcohomes(second, server).Wat1a,
                    server.ExecuteScalar("select count(*) from [History Data] where [ProcedureName] like '%Edit Ecohomes' and [UPRN] like 'EB-%'") });
            }
        }
    }
}
