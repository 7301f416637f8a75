using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Xunit;
using static LifespanTests.ModuleScreenTests;

namespace LifespanTests
{
    /// <summary>The WHQS panel's Welsh Government returns, each run by its menu item's handler behind the Aspose licence check.</summary>
    public class WhqsReturnJobTests : IClassFixture<ShippedDatabase>
    {
        readonly ShippedDatabase database;

        public WhqsReturnJobTests(ShippedDatabase database)
        {
            this.database = database;
            database.LogOn();
        }

        /// <summary>Two assessed properties in the property list (the first compliant with an acceptable fail on its roof, the second failing its electrics),
        /// the return's handler run on the WHQS panel behind its licence line, the boxes it shows answered; returns the cells of the workbook it wrote.</summary>
        Func<int, int, string> WgReturn(string prefix, string handler, out string boxes)
        {
            using (var server = new SQLServer(database.ConnectionString))
            using (var screen = new UserControlWHQS())
            {
                int first = ShellJobTests.Property(server, prefix + "-1"), second = ShellJobTests.Property(server, prefix + "-2");
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = first, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "", Compliant = true, R1_1Class = "AF - Cost" }, server);
                new WHQSDao().CreateWhqs(new Whqs { PropertyCode = second, SurveyDate = DateTime.Today, SurveyorName = "W", Comments = "", CompliantOverrideReason = "", R2_14Class = "Fail" }, server);
                ModuleScreenJobTests.FilterTo(prefix + "-", server);
                screen.LoadFormData(first);
                string shown = null;
                var cells = ModuleReportJobTests.NewWorkbook(() => shown = string.Join("\n", ShellJobTests.Answering("OK", () => BehindTheLicence.Run(() => Click(screen, handler),
                    typeof(UserControlWHQS).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance)))));  // then opened with the desktop's program, which Mono refuses (see the README)
                boxes = shown;
                return cells;
            }
        }

        // WG Return - Stock Compliance: the compliant dwellings, and each component's, counted fully compliant or subject to acceptable fails.
        [Fact]
        public void WgStockComplianceReturnCountsTheCompliantStock()
        {
            var cell = WgReturn("WG", "wGReturnStockComplianceToolStripMenuItem_Click", out string boxes);
            Assert.True(new[] { "1. Stock to be assessed", "0", "1", "1. Roofs & Associated Components", "1", "1", "8. Electrical Systems", "1", "0" }
                .SequenceEqual(new[] { cell(4, 0), cell(4, 1), cell(4, 2), cell(11, 0), cell(11, 1), cell(11, 2), cell(18, 0), cell(18, 1), cell(18, 2) }), boxes);
        }

        // WG Return - WHQS Analysis: a row per assessed dwelling, each component's result beside its items' classes.
        [Fact]
        public void WgAnalysisReturnRatesEachDwellingsComponents()
        {
            var cell = WgReturn("WN", "wGReturnWHQSAnalysisToolStripMenuItem_Click", out string boxes);
            Assert.True(new[] { "WN-1", "AF", "AF - Cost", "Pass", "AF", "True", "WN-2", "Pass", "Fail", "Fail", "Fail", "False" }
                .SequenceEqual(new[] { cell(5, 0), cell(5, 6), cell(5, 7), cell(5, 46), cell(5, 57), cell(5, 58), cell(6, 0), cell(6, 6), cell(6, 46), cell(6, 47), cell(6, 57), cell(6, 58) }), boxes);
        }
    }
}
